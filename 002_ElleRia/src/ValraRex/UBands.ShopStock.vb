' Handles an add click in the UBands control by checking a new stock entry and recording it. It
' first rejects stock text already present in d.fj. It then counts how many of the selected combo
' texts match free lines of the kind the chosen setup type requires. Only when that count equals
' the type's required number, and every selection check passes, does it write one entry into the
' first empty slot and mark the matching lines. The duplicate check, the counting and the writes
' all read and change the same d arrays, and DataBandUpdate is called only after a full write.
Namespace ValraRex
Partial Public NotInheritable Class UBands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Everything runs inside one Try, so any exception from a lookup, an unselected combo box or a
    ''' numeric conversion ends the click in the Catch below instead of reaching the caller.
    ''' </summary>
    Private Sub ButtonAddMed_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Sets both cultures of the current thread to ru-RU with user overrides before any
        ' parsing, so the CInt and CLng conversions below read numbers with that culture's
        ' separators; the setting stays on the thread after this handler returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("ru-RU", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("ru-RU", True)
        ' Stays False unless the lookup count equals hrn; the selection checks below can clear it
        ' again.
        Dim addbstn As Boolean = False
        ' Number of line lookups that must succeed for the chosen setup type: 4, 3 or 2, and 0
        ' when the type text matches none of the four branches.
        Dim hrn As Integer = 0
        Dim medleftname As Boolean = False
        ' Counts successful lookups; each lookup adds at most one because its scan exits on the
        ' first hit.
        Dim foundlines As Integer = 0
        Try
            Dim i As Integer
            ' Duplicate check over d.fj indices 0 to 500, the same range the write loop later
            ' searches for a free slot. An empty stock text skips the comparison, so it never
            ' counts as a duplicate.
            For i = 0 To 500
                If ComboBox1stocklist.Text <> String.Empty AndAlso d.fj(i) = ComboBox1stocklist.Text Then
                    ' The index of the existing entry goes to alredyadd, and the handler ends
                    ' without touching any other array.
                    alredyadd(i)
                    Exit Sub
                End If
            Next
            ' The type text decides how many lines are needed and which d.bu value each selected
            ' line must carry. Text matching none of the four branches leaves hrn at 0, so nothing
            ' is recorded later.
            If ComboBox2zoneortg.Text = "Группа" Then
                hrn = 4
                If ComboBox3band.Text <> String.Empty Then
                    For i = 0 To 3000
                        ' A line matches when its d.bk and d.bl values joined by an asterisk equal
                        ' the combo text, its d.bu equals the required kind and its d.bs is False.
                        ' For example, values A and 5 give the key A*5.
                        If d.bk(i) & "*" & d.bl(i) = ComboBox3band.Text AndAlso (d.bu(i) = "Глубокий вход" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    ' An empty selection stops the handler here, before any further lookups run.
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If

                If ComboBox4calib.Text <> String.Empty Then
                    For i = 0 To 3000
                        ' The ComboBox4calib line must be a free line of kind "Тейк-Профит".
                        If d.bk(i) & "*" & d.bl(i) = ComboBox4calib.Text AndAlso (d.bu(i) = "Тейк-Профит" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If


                ' This third lookup uses the type combo's own text as the key, so it counts only
                ' when a free line of kind "Цена Исходная" has a joined key equal to that text.
                If ComboBox2zoneortg.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox2zoneortg.Text AndAlso (d.bu(i) = "Цена Исходная" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
                ' This fourth lookup is the only one that reads ComboBox5shop, and "Группа" is the
                ' only branch that requires it.
                If ComboBox5shop.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox5shop.Text AndAlso (d.bu(i) = "Цена Доп" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
            ElseIf ComboBox2zoneortg.Text = "Паттерн" Then
                ' Three lookups are needed here; the third again keys on the type combo's text but
                ' requires kind "Цена Доп".
                hrn = 3
                If ComboBox3band.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox3band.Text AndAlso (d.bu(i) = "Глубокий вход" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
                If ComboBox4calib.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox4calib.Text AndAlso (d.bu(i) = "Тейк-Профит" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
                If ComboBox2zoneortg.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox2zoneortg.Text AndAlso (d.bu(i) = "Цена Доп" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
            ElseIf ComboBox2zoneortg.Text = "Отдельная" Then
                ' Both lookups require kind "Середина", so both selected lines must be free lines
                ' of that kind.
                hrn = 2
                If ComboBox3band.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox3band.Text AndAlso (d.bu(i) = "Середина" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
                If ComboBox4calib.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox4calib.Text AndAlso (d.bu(i) = "Середина" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
            ElseIf ComboBox2zoneortg.Text = "Зона" Then
                ' Needs the ComboBox3band line to be of kind "Верх зоны" and the ComboBox4calib
                ' line to be of kind "Глубокий вход".
                hrn = 2
                If ComboBox3band.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox3band.Text AndAlso (d.bu(i) = "Верх зоны" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
                If ComboBox4calib.Text <> String.Empty Then
                    For i = 0 To 3000
                        If d.bk(i) & "*" & d.bl(i) = ComboBox4calib.Text AndAlso (d.bu(i) = "Глубокий вход" And d.bs(i) = False) Then
                            foundlines += 1
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Выберите Тип Споконной Линии!")
                    Exit Sub
                End If
                ' With no selected item, CStr gives Nothing, and VB string comparison treats that
                ' as equal to String.Empty. A typed band text with no selected item therefore
                ' stops the handler here; only the "Зона" branch makes this check.
                If CStr(ComboBox3band.SelectedItem) = String.Empty Then
                    MsgBox("Выберите значение!")
                    Exit Sub
                End If
            End If
            ' Worked case: "Паттерн" sets hrn to 3. If all three lookups hit, foundlines is 3 and
            ' addbstn becomes True. Two hits give 2, which leaves it False with no message shown.
            addbstn = (hrn > 0 AndAlso foundlines = hrn)
            ' With no selection, SelectedItem is Nothing and ToString throws. The Catch at the end
            ' then logs and shows it, and nothing is recorded.
            If ComboBox1stocklist.SelectedItem.ToString = String.Empty Then
                MsgBox("Выберите значение Доп Цена! Сделка невалидна!")
                addbstn = False
            End If
            ' All four selection checks run even after one fails, so one click can show several
            ' messages; each failure only clears addbstn.
            If ComboBox6medium.SelectedItem.ToString = String.Empty Then
                MsgBox("Выберите значение Исходная Цена! Сделка невалидна!")
                addbstn = False
            End If

            If ComboBox2zoneortg.SelectedItem.ToString = String.Empty Then
                MsgBox("Выберите значение Тейкпрофит! Сделка невалидна!")
                addbstn = False
            End If
            If ComboBox3band.SelectedItem.ToString = String.Empty Then
                MsgBox("Выберите значение Споконная! Сделка невалидна!")
                addbstn = False
            End If
            ' Writes happen only when the lookup count matched and every selection check passed.
            If addbstn = True Then
                For i = 0 To 500
                    ' The first slot from 0 to 500 with an empty d.fj receives the entry. If no
                    ' slot is empty, the loop ends and the click records nothing, without a
                    ' message.
                    If d.fj(i) = String.Empty Then
                        ' fj is written after the numeric conversions. If a conversion below
                        ' throws, this slot keeps no entry text and is still seen as empty.
                        ' Only indices 0 to 3 set fo. Any other index leaves fo as it was.
                        Select Case ComboBox1stocklist.SelectedIndex
                            Case 0
                                d.fo(i) = "Unity"
                            Case 1
                                d.fo(i) = "MT4"
                            Case 2
                                d.fo(i) = "ММВБ"
                            Case 3
                                d.fo(i) = "Заметки"
                        End Select
                        d.fp(i) = ComboBox6medium.SelectedItem.ToString
                        ' CInt uses the ru-RU culture set at the top and rounds fractions to the
                        ' nearest even integer, so the text 2,5 gives 2 and 3,5 gives 4.
                        ' Non-numeric text throws and lands in the Catch.
                        d.gc(i) = CInt(ComboBox1stocklist.Text)
                        d.gd(i) = CInt(ComboBox6medium.Text)
                        d.fr(i) = ComboBox3band.SelectedIndex
                        d.fs(i) = ComboBox4calib.SelectedIndex
                        d.ft(i) = ComboBox2zoneortg.SelectedIndex
                        d.fu(i) = ComboBox5shop.SelectedIndex
                        d.fv(i) = CInt(txtvl1.Text)
                        d.fw(i) = CInt(txtvl2.Text)
                        d.fx(i) = CInt(txtvl3.Text)
                        d.fk(i) = ComboBox3band.SelectedItem.ToString
                        d.ih(i) = True
                        d.gj(i) = CInt(txtvlp1fw.Text)
                        d.gk(i) = CInt(txtvlp1rv.Text)
                        d.gm(i) = CInt(txtvlp2fw.Text)
                        d.gl(i) = CInt(txtvlp2rv.Text)
                        d.gr(i) = CInt(txtvlp3fw.Text)
                        d.gs(i) = CInt(txtvlp3rv.Text)
                        ' The same stock text was already read by CInt above, so a value beyond
                        ' 2147483647 throws there before this Long conversion is reached.
                        d.gu(i) = CLng(ComboBox1stocklist.Text)
                        d.gt(i) = CLng(txtvlkgtp.Text)
                        d.gx(i) = CInt(txtvl4.Text)
                        d.gw(i) = CLng(ComboBox6medium.Text)
                        d.fj(i) = ComboBox1stocklist.Text
                        ' With no shop selection, CStr gives Nothing, which compares equal to
                        ' String.Empty, so the slot gets an empty d.fn and d.fm False.
                        If CStr(ComboBox5shop.SelectedItem) <> String.Empty Then
                            d.fn(i) = CStr(ComboBox5shop.SelectedItem)
                            d.fm(i) = True
                        Else
                            d.fn(i) = String.Empty
                            d.fm(i) = False
                        End If
                        d.fk(i) = ComboBox3band.SelectedItem.ToString
                        ' Stores the required line count for the chosen type (2, 3 or 4) with the
                        ' entry.
                        d.fl(i) = hrn
                        Dim counterstr As Integer
                        ' Unlike the counting scans, this search ignores d.bu and d.bs. It marks
                        ' the first index from 0 to 3000 whose joined key equals the band text,
                        ' which can be a different index from the one counted if keys repeat.
                        For counterstr = 0 To 3000
                            If d.bk(counterstr) & "*" & d.bl(counterstr) = ComboBox3band.Text Then
                                ' Setting d.bs True makes the counting scans skip this line on
                                ' later clicks, and d.bt ties the line to the stock text written
                                ' to d.fj.
                                d.bs(counterstr) = True
                                d.bt(counterstr) = ComboBox1stocklist.Text
                                d.df(counterstr) = CInt(txtvlp3fw.Text)
                                d.dg(counterstr) = CInt(txtvlp3rv.Text)
                                ' The same txtvlp3rv text is stored as an Integer in d.dg and as a
                                ' Long in d.dj; d.dk and d.di restart at 0 for each marked line.
                                d.dj(counterstr) = CLng(txtvlp3rv.Text)
                                d.dh(counterstr) = CLng(txtvlkgtp.Text)
                                d.dl(counterstr) = CLng(ComboBox6medium.Text)
                                d.dk(counterstr) = 0
                                d.di(counterstr) = 0
                                ' Shop presence is tested here by SelectedIndex rather than by
                                ' item text as in the slot above, so a selected item whose text is
                                ' empty still sets d.bv True.
                                If ComboBox5shop.SelectedIndex <> -1 Then
                                    d.bw(counterstr) = ComboBox5shop.SelectedItem.ToString
                                    d.bv(counterstr) = True
                                Else
                                    d.bw(counterstr) = String.Empty
                                    d.bv(counterstr) = False
                                End If
                                Exit For
                            End If
                        Next
                        For counterstr = 0 To 3000
                            ' Marks the ComboBox4calib line the same way; every line marked for
                            ' one entry gets identical d.bt, d.df, d.dg, d.dj, d.dh and d.dl
                            ' values.
                            If d.bk(counterstr) & "*" & d.bl(counterstr) = ComboBox4calib.Text Then
                                d.bs(counterstr) = True
                                d.bt(counterstr) = ComboBox1stocklist.Text
                                d.df(counterstr) = CInt(txtvlp3fw.Text)
                                d.dg(counterstr) = CInt(txtvlp3rv.Text)
                                d.dj(counterstr) = CLng(txtvlp3rv.Text)
                                d.dh(counterstr) = CLng(txtvlkgtp.Text)
                                d.dl(counterstr) = CLng(ComboBox6medium.Text)
                                d.dk(counterstr) = 0
                                d.di(counterstr) = 0
                                If ComboBox5shop.SelectedIndex <> -1 Then
                                    d.bw(counterstr) = ComboBox5shop.SelectedItem.ToString
                                    d.bv(counterstr) = True
                                Else
                                    d.bw(counterstr) = String.Empty
                                    d.bv(counterstr) = False
                                End If
                                Exit For
                            End If
                        Next
                        ' The third line is marked only for setup types with three or more lines,
                        ' that is, "Паттерн" and "Группа"; the fourth only for "Группа".
                        If hrn >= 3 Then
                            For counterstr = 0 To 3000
                                If d.bk(counterstr) & "*" & d.bl(counterstr) = ComboBox2zoneortg.Text Then
                                    d.bs(counterstr) = True
                                    d.bt(counterstr) = ComboBox1stocklist.Text
                                    d.df(counterstr) = CInt(txtvlp3fw.Text)
                                    d.dg(counterstr) = CInt(txtvlp3rv.Text)
                                    d.dj(counterstr) = CLng(txtvlp3rv.Text)
                                    d.dh(counterstr) = CLng(txtvlkgtp.Text)
                                    d.dl(counterstr) = CLng(ComboBox6medium.Text)
                                    d.dk(counterstr) = 0
                                    d.di(counterstr) = 0
                                    If ComboBox5shop.SelectedIndex <> -1 Then
                                        d.bw(counterstr) = ComboBox5shop.SelectedItem.ToString
                                        d.bv(counterstr) = True
                                    Else
                                        d.bw(counterstr) = String.Empty
                                        d.bv(counterstr) = False
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        If hrn >= 4 Then
                            For counterstr = 0 To 3000
                                ' For "Группа", the fourth marked line is the one keyed by
                                ' ComboBox5shop's text, the same combo whose selection fills d.bw.
                                If d.bk(counterstr) & "*" & d.bl(counterstr) = ComboBox5shop.Text Then
                                    d.bs(counterstr) = True
                                    d.bt(counterstr) = ComboBox1stocklist.Text
                                    d.df(counterstr) = CInt(txtvlp3fw.Text)
                                    d.dg(counterstr) = CInt(txtvlp3rv.Text)
                                    d.dj(counterstr) = CLng(txtvlp3rv.Text)
                                    d.dh(counterstr) = CLng(txtvlkgtp.Text)
                                    d.dl(counterstr) = CLng(ComboBox6medium.Text)
                                    d.dk(counterstr) = 0
                                    d.di(counterstr) = 0
                                    If ComboBox5shop.SelectedIndex <> -1 Then
                                        d.bw(counterstr) = ComboBox5shop.SelectedItem.ToString
                                        d.bv(counterstr) = True
                                    Else
                                        d.bw(counterstr) = String.Empty
                                        d.bv(counterstr) = False
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        ' DataBandUpdate runs only after the slot and all its lines are written,
                        ' so it sees the complete entry.
                        DataBandUpdate()
                        ' Selects the last stock item. With an empty list, Count minus 1 is -1,
                        ' which clears the selection.
                        ComboBox1stocklist.SelectedIndex = (ComboBox1stocklist.Items.Count - 1)
                        ' Stops after the first free slot, so one click adds at most one entry.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception from the checks or conversions ends the operation here. The log gets
            ' the message followed by the full exception text, and the user sees the message.
            ' Slots and lines written before the failure are not rolled back.
            d.hhlprErModeNf("Ошибка записи в поля Споконные: " & ex.Message & "*" & ex.ToString)
            ' The user sees only ex.Message; the full exception text goes to the log alone.
            MsgBox("Ошибка записи в поля Споконные: " & ex.Message)
        End Try
    End Sub
End Class
End Namespace
