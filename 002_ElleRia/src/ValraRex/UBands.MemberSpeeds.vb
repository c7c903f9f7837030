' Event handlers for a WPF user control that move list entries into four slot boxes and add or
' delete producer records kept in shared arrays on d. Each handler first sets the thread's culture
' and UI culture from efly.character. It then runs its work inside a Try whose Catch sends the
' exception message and full text to d.bqn. The slot handlers search entries 0 to 3000 by their
' "bk - bl" text. The delete handler clears the matching producer slot (0 to 500) and the entries
' named in the slot boxes, and the new, menu and selection handlers share the same reset steps or
' forward to the buttons.
Imports System.Globalization
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit.Primitives

Namespace ValraRex
Partial Public NotInheritable Class UBands
    Inherits UserControl

    ''' <summary>
    ''' Read only by bttbandnew_Click as the gate for adding; as an Int32 field it starts at 0 until
    ''' something assigns it.
    ''' </summary>
    Private entryCount As Int32

    ''' <summary>
    ''' Moves the entry selected in cbobandselect into txtbandinput1, but only if that entry's d.bu
    ''' value plus " km/h" equals the text of hyperlabel1.
    ''' </summary>
    Private Sub hyperleft1_Click(ByVal e As Object, ByVal as1 As RoutedEventArgs)
        ' Set on every call so that string building and messages below use the culture named by
        ' efly.character; True lets user overrides of that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(efly.character, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(efly.character, True)
        Dim r As Int32 = 0
        Try
            r = 0
            ' Scans indices 0 through 3000 inclusive, 3001 entries, looking for one whose "bk -
            ' bl" text equals the selected item.
            While r <= 3000
                ' Example: if the selected item is "A - B" and d.bk(7) is "A" and d.bl(7) is "B",
                ' row 7 matches; if d.bu(7) is 50, the test below compares "50 km/h" with the
                ' label.
                If CStr(cbobandselect.SelectedItem) = d.bk(r) & " - " & d.bl(r) Then
                    If d.bu(r) & " km/h" = CStr(hyperlabel1.Content) Then
                        txtbandinput1.Text = d.bk(r) & " - " & d.bl(r)
                        ' The item is removed by the current SelectedIndex, so the loop must exit
                        ' right after, because the selection no longer points at the moved entry.
                        cbobandselect.Items.Remove(cbobandselect.Items(cbobandselect.SelectedIndex))
                        Exit While
                    Else
                        ' The loop does not stop here, so each matching row whose speed text
                        ' differs shows this message once.
                        MsgBox(Lang.StringBandsWrong1234, MsgBoxStyle.OkOnly)
                    End If
                End If
                r = r + 1
            End While
            Exit Try

        Catch ec As Exception
            d.bqn(Lang.StringError & ec.Message & " - " & ec.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Same search as hyperleft1_Click, but compares against hyperlabel2 and fills txtbandinput2.
    ''' </summary>
    Private Sub hyperleft2_Click(ByVal e As Object, ByVal as1 As RoutedEventArgs)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(efly.character, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(efly.character, True)
        Dim r As Int32 = 0
        Try
            r = 0
            While r <= 3000
                If CStr(cbobandselect.SelectedItem) = d.bk(r) & " - " & d.bl(r) Then
                    If d.bu(r) & " km/h" = CStr(hyperlabel2.Content) Then
                        txtbandinput2.Text = d.bk(r) & " - " & d.bl(r)
                        cbobandselect.Items.Remove(cbobandselect.Items(cbobandselect.SelectedIndex))
                        Exit While
                    Else
                        MsgBox(Lang.StringBandsWrong1234, MsgBoxStyle.OkOnly)
                    End If
                End If
                r = r + 1
            End While
            Exit Try

        Catch ec As Exception
            d.bqn(Lang.StringError & ec.Message & " - " & ec.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Same search as hyperleft1_Click, but compares against hyperlabel3 and fills txtbandinput3.
    ''' </summary>
    Private Sub hyperleft3_Click(ByVal e As Object, ByVal as1 As RoutedEventArgs)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(efly.character, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(efly.character, True)
        Dim r As Int32 = 0
        Try
            r = 0
            While r <= 3000
                If CStr(cbobandselect.SelectedItem) = d.bk(r) & " - " & d.bl(r) Then
                    If d.bu(r) & " km/h" = CStr(hyperlabel3.Content) Then
                        txtbandinput3.Text = d.bk(r) & " - " & d.bl(r)
                        cbobandselect.Items.Remove(cbobandselect.Items(cbobandselect.SelectedIndex))
                        Exit While
                    Else
                        MsgBox(Lang.StringBandsWrong1234, MsgBoxStyle.OkOnly)
                    End If
                End If
                r = r + 1
            End While
            Exit Try

        Catch ec As Exception
            d.bqn(Lang.StringError & ec.Message & " - " & ec.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Starts a new producer entry by adding a placeholder item to cbobandproducer and resetting
    ''' every input on the form to its localized placeholder text.
    ''' </summary>
    Private Sub bttbandnew_Click(ByVal e As Object, ByVal as1 As RoutedEventArgs)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(efly.character, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(efly.character, True)
        Try
            ' Called with no arguments before the limit check, so it runs even when adding is
            ' refused.
            adn()
            ' Adding is allowed only while entryCount is below 500. At 500 or more, an error message
            ' appears and nothing changes.
            If entryCount < 500 Then
                ' Add appends the placeholder text as a list item. bttbanddelete_Click recognises
                ' this exact text and removes it without touching the arrays.
                cbobandproducer.Items.Add(Lang.stringtextboxinput)
                cbobandproducer.Text = String.Empty
                cbobandproducer.SelectedIndex = 0
                adn(Lang.stringspeed1)
                cbobandselect.SelectedIndex = 0
                ' The controls are cast to the Xceed InputBase so their Text can be set through
                ' that base class.
                CType(cbobandproducer, InputBase).Text = Lang.stringTextboxempty
                CType(cbobandselect, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput0, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput1, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput2, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput3, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandoperator, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandoperator2, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandunit, InputBase).Text = Lang.stringTextboxempty
                txtbandinput0.SelectedIndex = 0
                CType(txtbandinput4, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput5, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput6, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput7, InputBase).Text = Lang.stringTextboxempty
                CType(txtbandinput8, InputBase).Text = Lang.stringTextboxempty
                CType(cbobandvisible, InputBase).Text = Lang.stringTextboxempty

                ' These two overwrite the empty-text placeholders set a few lines above, so
                ' StringBandAddons2 is what stays shown.
                CType(cbobandproducer, InputBase).Text = Lang.StringBandAddons2
                CType(cbobandselect, InputBase).Text = Lang.StringBandAddons2

                CType(txtbandlength, InputBase).Text = Lang.StringBandAddTimemaxkm1
                CType(txtbandlover, InputBase).Text = Lang.StringBandAddSpeedover1
                adp()
                txtbandinput3.SelectedItem = String.Empty
                cbobandproducer.Focus()
                ' Add put the placeholder at the end, so Count - 1 selects it. Example: with 3
                ' earlier items, index 3 becomes selected.
                cbobandproducer.SelectedItem = cbobandproducer.Items(cbobandproducer.Items.Count - 1)
                ' Runs after the selection changes so that cbobandselect ends empty for the new
                ' entry.
                cbobandselect.Items.Clear()
                Exit Try
            Else
                MsgBox(Lang.StringBandAddError, MsgBoxStyle.OkOnly)
                Exit Try
            End If

        Catch ec As Exception
            d.bqn(Lang.StringError & ec.Message & " - " & ec.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected producer. A placeholder added by bttbandnew_Click is just removed from
    ''' the list. A stored producer has its slot cleared, the form reset, and the entries named in
    ''' the slot boxes released.
    ''' </summary>
    Private Sub bttbanddelete_Click(ByVal e As Object, ByVal as1 As RoutedEventArgs)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(efly.character, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(efly.character, True)
        Dim r As Int32 = 0
        Try
            ' A placeholder has no slot in the arrays, so only the list item goes.
            If CStr(cbobandproducer.SelectedItem) = Lang.stringtextboxinput Then
                cbobandproducer.Items.Remove(cbobandproducer.Items(cbobandproducer.SelectedIndex))
            Else
                r = 0
                ' Slots 0 through 500 inclusive are searched for the first one whose d.fj text
                ' equals the selected producer.
                While r <= 500

                    If d.fj(r) = CStr(cbobandproducer.SelectedItem) Then
                        ' Each field of the matching slot is reset: text fields to Nothing,
                        ' numbers to 0 and d.fm to False. d.fl is left as is and is read further
                        ' down.
                        d.fj(r) = Nothing
                        d.fo(r) = Nothing
                        d.fp(r) = Nothing
                        d.gc(r) = 0
                        d.gd(r) = 0
                        d.fr(r) = 0
                        d.fs(r) = 0
                        d.ft(r) = 0
                        d.fu(r) = 0
                        d.fv(r) = 0
                        d.fw(r) = 0
                        d.fx(r) = 0
                        d.fk(r) = Nothing
                        d.gj(r) = 0
                        d.gk(r) = 0
                        d.gm(r) = 0
                        d.gl(r) = 0
                        d.gu(r) = 0
                        d.gw(r) = 0
                        d.gt(r) = 0
                        d.gx(r) = 0
                        d.gr(r) = 0
                        d.gs(r) = 0
                        d.fm(r) = False
                        d.fn(r) = Nothing

                        ' The list removal and the field reset run before the band loops below.
                        ' Those loops compare the slot texts saved here, before this reset.
                        Dim s0 As String = txtbandinput0.Text
                        Dim s1 As String = txtbandinput1.Text
                        Dim s2 As String = txtbandinput2.Text
                        Dim s3 As String = txtbandinput3.Text
                        ' After this removal, SelectedIndex 0 selects whatever item is now first.
                        cbobandproducer.Items.Remove(cbobandproducer.Items(cbobandproducer.SelectedIndex))
                        cbobandproducer.Text = String.Empty
                        cbobandproducer.SelectedIndex = 0
                        adn(Lang.stringspeed1)
                        cbobandselect.SelectedIndex = 0
                        CType(cbobandproducer, InputBase).Text = Lang.stringTextboxempty
                        CType(cbobandselect, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandinput0, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandinput1, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandinput2, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandinput3, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandoperator, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandoperator2, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandunit, InputBase).Text = Lang.stringTextboxempty
                        txtbandinput0.SelectedIndex = 0
                        CType(txtbandinput4, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandinput5, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandinput6, InputBase).Text = Lang.stringTextboxempty
                        CType(txtbandinput7, InputBase).Text = Lang.stringTextboxempty
                        ' Unlike the new handler, txtbandinput8 and cbobandvisible get
                        ' StringBandAddShowhide2 here instead of the empty-text placeholder.
                        CType(txtbandinput8, InputBase).Text = Lang.StringBandAddShowhide2
                        CType(cbobandvisible, InputBase).Text = Lang.StringBandAddShowhide2

                        CType(cbobandproducer, InputBase).Text = Lang.StringBandAddons2
                        CType(cbobandselect, InputBase).Text = Lang.StringBandAddons2

                        CType(txtbandlength, InputBase).Text = Lang.StringBandAddTimemaxkm1
                        CType(txtbandlover, InputBase).Text = Lang.StringBandAddSpeedover1
                        adp()
                        txtbandinput3.SelectedItem = String.Empty

                        ' Finds the first entry in 0 to 3000 whose "bk - bl" text equals the saved
                        ' first slot text and resets its fields to False, empty or 0. The next
                        ' loop does the same for the second slot.
                        Dim tt As Int32 = 0
                        While tt <= 3000
                            If d.bk(tt) & " - " & d.bl(tt) = s0 Then
                                d.bs(tt) = False
                                d.bt(tt) = String.Empty
                                d.df(tt) = 0
                                d.dg(tt) = 0
                                d.dj(tt) = 0
                                d.dh(tt) = 0
                                d.dl(tt) = 0
                                d.dk(tt) = 0
                                d.di(tt) = 0
                                d.dm(tt) = 0
                                d.bw(tt) = String.Empty
                                d.bv(tt) = False
                                Exit While

                            End If
                            tt = tt + 1
                        End While
                        Dim q As Int32 = 0
                        While q <= 3000
                            If d.bk(q) & " - " & d.bl(q) = s1 Then
                                d.bs(q) = False
                                d.bt(q) = String.Empty
                                d.df(q) = 0
                                d.dg(q) = 0
                                d.dj(q) = 0
                                d.dh(q) = 0
                                d.dl(q) = 0
                                d.dk(q) = 0
                                d.di(q) = 0
                                d.dm(q) = 0
                                d.bw(q) = String.Empty
                                d.bv(q) = False
                                Exit While

                            End If
                            q = q + 1
                        End While

                        ' d.fl(r) still holds the deleted slot's value because the reset above
                        ' skips it. The third and fourth slot entries are released only when it is
                        ' 3 or more. Example: with d.fl(r) = 2, only the s0 and s1 entries are
                        ' cleared.
                        If d.fl(r) >= 3 Then
                            Dim w As Int32 = 0
                            While w <= 3000
                                If d.bk(w) & " - " & d.bl(w) = s2 Then
                                    d.bs(w) = False
                                    d.bt(w) = String.Empty
                                    d.df(w) = 0
                                    d.dg(w) = 0
                                    d.dj(w) = 0
                                    d.dh(w) = 0
                                    d.dl(w) = 0
                                    d.dk(w) = 0
                                    d.di(w) = 0
                                    d.dm(w) = 0
                                    d.bw(w) = String.Empty
                                    d.bv(w) = False
                                    Exit While

                                End If
                                w = w + 1
                            End While
                        End If
                        If d.fl(r) >= 3 Then
                            Dim e1 As Int32 = 0
                            While e1 <= 3000
                                If d.bk(e1) & " - " & d.bl(e1) = s3 Then
                                    d.bs(e1) = False
                                    d.bt(e1) = String.Empty
                                    d.df(e1) = 0
                                    d.dg(e1) = 0
                                    d.dj(e1) = 0
                                    d.dh(e1) = 0
                                    d.dl(e1) = 0
                                    d.dk(e1) = 0
                                    d.di(e1) = 0
                                    d.dm(e1) = 0
                                    d.bw(e1) = String.Empty
                                    d.bv(e1) = False
                                    Exit While

                                End If
                                e1 = e1 + 1
                            End While
                        End If

                        ' The slot boxes are emptied after the loops.
                        txtbandinput0.Text = Nothing
                        txtbandinput1.Text = Nothing
                        txtbandinput2.Text = Nothing
                        txtbandinput3.Text = Nothing

                        ' Resets the third slot's selection to its first item after its text was
                        ' cleared.
                        txtbandinput2.SelectedIndex = 0
                        cbobandselect.Focus()
                        ' Stops after the first matching slot, so one delete clears at most one
                        ' producer.
                        Exit While

                    End If
                    r = r + 1
                End While
            End If
            Exit Try

        Catch ec As Exception
            d.bqn(Lang.StringError & ec.Message & " - " & ec.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Menu item that forwards its sender and arguments unchanged to the new button handler.
    ''' </summary>
    Private Sub menubandnew_Click(ByVal e As Object, ByVal as1 As RoutedEventArgs)
        bttbandnew_Click(e, as1)
    End Sub

    ''' <summary>
    ''' Menu item that forwards its sender and arguments unchanged to the delete button handler.
    ''' </summary>
    Private Sub menubanddelete_Click(ByVal e As Object, ByVal as1 As RoutedEventArgs)
        bttbanddelete_Click(e, as1)
    End Sub

    ''' <summary>
    ''' Calls adn with a localized text chosen by the producer list index. Indices 0 to 3 each map
    ''' to one text, and any other index, including -1 when nothing is selected, calls nothing.
    ''' </summary>
    Private Sub cbochip(ByVal e As Object, ByVal as1 As SelectionChangedEventArgs)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(efly.character, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(efly.character, True)
        Try
            Select Case cbobandproducer.SelectedIndex
                Case 0
                    adn(Lang.stringspeed1)

                Case 1
                    adn(Lang.stringserial)

                Case 2
                    adn(Lang.stringDifferent)

                Case 3
                    adn(Lang.stringTCI300)

            End Select

            Exit Try

        Catch ec As Exception
            d.bqn(Lang.StringError & ec.Message & " - " & ec.ToString)
            Exit Try
        End Try
    End Sub

End Class
End Namespace
