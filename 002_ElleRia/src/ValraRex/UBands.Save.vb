' Saves a band from the form into parallel arrays on d when the Save button is clicked, and marks
' its member rows. It first picks the band's row in d.fj, then reads a band size from
' cbBand3.SelectedIndex and checks each member slot combo against the member rows. A slot is
' matched by joining d.bk and d.bl with a separator and by a role value in d.bu. Only when every
' slot checks out does it write the band's fields to that row and then tag each matched member row
' with the band name and shared settings. Any exception during these steps is logged through d.bqn
' and shown in a message box.
Imports System.Windows.Threading
Imports System.IO.Compression
Imports Xceed.Wpf.Toolkit
Namespace ValraRex
Partial Public NotInheritable Class UBands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' bandRow indexes the band rows written at the end. Member rows are found separately by their name
    ''' key.
    ''' </summary>
    Private Sub SaveBand(ByVal sender As Object, ByVal args As System.Windows.RoutedEventArgs) Handles bSave.Click
        ' Both cultures are set on the current thread and stay set after the handler returns. The
        ' CInt and CLng conversions of text further down are read under this culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(g.rp(956531681), True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(g.rp(956531681), True)
        ' hits counts the slots whose member row was found with the expected role, and memberCount
        ' holds how many slots the chosen size needs; the two are compared at gp.
        Dim found As Boolean = False
        Dim hits As Integer = 0
        Dim memberCount As Integer = 0
        Dim pos As Integer
        Dim index As Integer = 0
        ' The band's own row when its name is listed, else the first free one.
        Dim bandRow As Integer = Array.IndexOf(d.fj, txtName.Text)
        ' If the name is not listed and no entry is empty, bandRow stays -1, and the first write
        ' at d.fj(bandRow) throws into the Catch. These two lookups run before the Try, so an
        ' exception raised by them is not caught here.
        If bandRow = -1 Then bandRow = Array.FindIndex(d.fj, Function(n) n = String.Empty)
        pos = 0
        Try

            ' Size index 0 needs four slots. cbBand3 serves both as the size selector and, for
            ' sizes 0 and 1, as the third slot whose text is matched.
            If cbBand3.SelectedIndex = 0 Then
                memberCount = 4
                If cbBand1.Text <> String.Empty Then
                    index = 0
                    ' The scan covers rows 0 to 3000, which is 3001 rows. A row whose joined key
                    ' matches but whose role differs does not stop the scan, so a later row with
                    ' the same key and the right role can still count. If no row qualifies, hits
                    ' is left unchanged.
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand1.Text Then
                            If d.bu(index) = g.rp(956530835) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    ' An empty slot shows a message and leaves before any array is written.
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                If cbBand2.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand2.Text Then
                            If d.bu(index) = g.rp(956530780) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                If cbBand3.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand3.Text Then
                            If d.bu(index) = g.rp(956530786) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                If cbBand4.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand4.Text Then
                            If d.bu(index) = g.rp(956530830) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                ' Jumping to gp skips the remaining size checks, because the size index can match
                ' only one of them.
                GoTo gp
            End If
            ' Size index 1 needs three slots. The roles are checked as in the four-slot case, with
            ' no fourth slot.
            If cbBand3.SelectedIndex = 1 Then
                memberCount = 3
                If cbBand1.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand1.Text Then
                            If d.bu(index) = g.rp(956530835) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                If cbBand2.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand2.Text Then
                            If d.bu(index) = g.rp(956530780) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                If cbBand3.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand3.Text Then
                            If d.bu(index) = g.rp(956530786) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                GoTo gp
            End If
            ' Size index 2 needs two slots, and both are checked against the same role value.
            If cbBand3.SelectedIndex = 2 Then
                memberCount = 2
                If cbBand1.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand1.Text Then
                            If d.bu(index) = g.rp(956530808) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                If cbBand2.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand2.Text Then
                            If d.bu(index) = g.rp(956530808) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                GoTo gp
            End If
            ' Size index 3 also needs two slots, with a different role for each. It then adds a
            ' check on cbBand1's selection before saving.
            If cbBand3.SelectedIndex = 3 Then
                memberCount = 2
                If cbBand1.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand1.Text Then
                            If d.bu(index) = g.rp(956530795) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                If cbBand2.Text <> String.Empty Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand2.Text Then
                            If d.bu(index) = g.rp(956530835) Then
                                hits += 1
                                Exit Do
                            End If

                        End If

                        index += 1

                    Loop While index <= 3000
                Else
                    MsgBox(g.rp(956532998))
                    Exit Sub
                End If
                ' VB compares Nothing as equal to an empty string, so a missing selection takes
                ' the message path below and the method ends without saving.
                If CStr(cbBand1.SelectedItem) <> String.Empty Then
                    GoTo gp
                End If
                MsgBox(g.rp(956532941))
                Exit Sub
            End If
gp:
            ' Each slot whose member has its role counted one hit, so every slot of the chosen size
            ' must do so to reach the write below. A size index other than 0 to 3 leaves found
            ' False, and nothing is stored.
            found = (memberCount > 0 AndAlso hits = memberCount)
            ' Example: with size index 1, if slots one and three match but slot two's row has
            ' another role, hits is 2 and memberCount is 3. found is then False, and the handler
            ' leaves through Exit Sub with no message and nothing stored.
            If found = True Then
                ' The band row gets the name and selections first, then the numeric fields. The
                ' member rows are touched only after all band fields are written.
                d.fj(bandRow) = txtName.Text
                d.fo(bandRow) = CStr(txtName.SelectedItem)
                d.fp(bandRow) = CStr(cbType.SelectedItem)
                ' From here on, each CInt or CLng throws on non-numeric text. The Catch logs the
                ' error and shows it; every field already assigned to row bandRow stays written.
                d.gc(bandRow) = CInt(txtName.Text)
                d.gd(bandRow) = CInt(cbType.Text)
                d.fr(bandRow) = CInt(cbBand1.Text)
                d.fs(bandRow) = CInt(cbBand2.Text)
                d.ft(bandRow) = CInt(cbBand3.Text)
                d.fu(bandRow) = CInt(cbBand4.Text)
                d.fv(bandRow) = CInt(udSetting1.Text)
                d.fw(bandRow) = CInt(udSetting2.Text)
                d.fx(bandRow) = CInt(udSetting3.Text)
                d.fk(bandRow) = CStr(cbBand1.SelectedItem)
                ' ih is set True for every row this handler stores.
                d.ih(bandRow) = True
                d.gj(bandRow) = CInt(udSetting4.Text)
                d.gk(bandRow) = CInt(udSetting5.Text)
                d.gm(bandRow) = CInt(udSetting6.Text)
                d.gl(bandRow) = CInt(udSetting7.Text)
                d.gr(bandRow) = CInt(udSetting8.Text)
                d.gs(bandRow) = CInt(udSetting9.Text)
                ' The same name text was already converted with CInt into gc, so a value outside
                ' the Integer range throws there before this Long conversion is reached. For
                ' example, "3000000000" overflows at gc.
                d.gu(bandRow) = CLng(txtName.Text)
                d.gt(bandRow) = CLng(udSetting10.Text)
                d.gx(bandRow) = CInt(udSetting11.Text)
                d.gw(bandRow) = CLng(cbType.Text)
                ' A SelectedItem of Nothing or an empty string clears the optional value and its
                ' flag together.
                If CStr(cbBand4.SelectedItem) <> String.Empty Then
                    d.fn(bandRow) = cbBand4.SelectedItem.ToString
                    d.fm(bandRow) = True
                Else
                    d.fn(bandRow) = String.Empty
                    d.fm(bandRow) = False
                End If
                ' This writes fk again from the same selection, this time through ToString. Unlike
                ' CStr on the earlier line, ToString throws if SelectedItem is Nothing, which
                ' sends control to the Catch.
                d.fk(bandRow) = cbBand1.SelectedItem.ToString
                ' fl keeps the slot count chosen by the size index, so fl is 4, 3 or 2.
                d.fl(bandRow) = memberCount
                ' Each member update finds the first row whose joined key equals the slot text and
                ' does not check the role. If the same key appears more than once, the first such
                ' row is updated even when a later row was the one counted during validation. If
                ' no row matches, the scan ends at index 3000 without writing anything.
                index = 0
                Do
                    If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand1.Text Then
                        ' bs marks the member row as belonging to a band, and bt links it back to
                        ' the band by name.
                        d.bs(index) = True
                        d.bt(index) = txtName.Text
                        d.df(index) = CInt(udSetting8.Text)
                        d.dg(index) = CInt(udSetting9.Text)
                        ' dg and dj are both filled from udSetting9, one as Integer and one as
                        ' Long.
                        d.dj(index) = CLng(udSetting9.Text)
                        d.dh(index) = CLng(udSetting10.Text)
                        d.dl(index) = CLng(cbType.Text)
                        ' dk and di are reset to 0 on every save, so saving a band again clears
                        ' whatever they held for its members.
                        d.dk(index) = 0
                        d.di(index) = 0
                        If CStr(cbBand4.SelectedItem) <> String.Empty Then
                            d.bw(index) = cbBand4.SelectedItem.ToString
                            d.bv(index) = True
                        Else
                            d.bw(index) = String.Empty
                            d.bv(index) = False
                        End If

                        Exit Do
                    End If

                    index += 1

                Loop While index <= 3000
                ' The second slot is updated for every size, because every size checks at least
                ' two slots.
                index = 0
                Do
                    If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand2.Text Then
                        d.bs(index) = True
                        d.bt(index) = txtName.Text
                        d.df(index) = CInt(udSetting8.Text)
                        d.dg(index) = CInt(udSetting9.Text)
                        d.dj(index) = CLng(udSetting9.Text)
                        d.dh(index) = CLng(udSetting10.Text)
                        d.dl(index) = CLng(cbType.Text)
                        d.dk(index) = 0
                        d.di(index) = 0
                        If CStr(cbBand4.SelectedItem) <> String.Empty Then
                            d.bw(index) = cbBand4.SelectedItem.ToString
                            d.bv(index) = True
                        Else
                            d.bw(index) = String.Empty
                            d.bv(index) = False
                        End If

                        Exit Do
                    End If

                    index += 1

                Loop While index <= 3000
                ' The third slot's row is updated only for sizes 0 and 1. Sizes 2 and 3 set
                ' memberCount to 2, so cbBand3.Text is never used as a member key for them.
                If memberCount >= 3 Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand3.Text Then
                            d.bs(index) = True
                            d.bt(index) = txtName.Text
                            d.df(index) = CInt(udSetting8.Text)
                            d.dg(index) = CInt(udSetting9.Text)
                            d.dj(index) = CLng(udSetting9.Text)
                            d.dh(index) = CLng(udSetting10.Text)
                            d.dl(index) = CLng(cbType.Text)
                            d.dk(index) = 0
                            d.di(index) = 0
                            If CStr(cbBand4.SelectedItem) <> String.Empty Then
                                d.bw(index) = cbBand4.SelectedItem.ToString
                                d.bv(index) = True
                            Else
                                d.bw(index) = String.Empty
                                d.bv(index) = False
                            End If

                            Exit Do
                        End If

                        index += 1

                    Loop While index <= 3000
                End If
                ' The fourth slot's row is only updated for four-member bands, matching against
                ' cbBand4.Text.
                If memberCount >= 4 Then
                    index = 0
                    Do
                        If (d.bk(index) & g.rp(956530918) & d.bl(index)) = cbBand4.Text Then
                            d.bs(index) = True
                            d.bt(index) = txtName.Text
                            d.df(index) = CInt(udSetting8.Text)
                            d.dg(index) = CInt(udSetting9.Text)
                            d.dj(index) = CLng(udSetting9.Text)
                            d.dh(index) = CLng(udSetting10.Text)
                            d.dl(index) = CLng(cbType.Text)
                            d.dk(index) = 0
                            d.di(index) = 0
                            If CStr(cbBand4.SelectedItem) <> String.Empty Then
                                d.bw(index) = cbBand4.SelectedItem.ToString
                                d.bv(index) = True
                            Else
                                d.bw(index) = String.Empty
                                d.bv(index) = False
                            End If

                            Exit Do
                        End If

                        index += 1

                    Loop While index <= 3000
                End If
            End If
            ' This returns on the normal path, so only exceptions reach the log and message below.
            Exit Sub
        Catch ex As Exception

            ' The log entry gets the message, a separator and the full exception text, including
            ' the stack trace. The message box shows only the message, and the empty Finally adds
            ' nothing.
            d.bqn(g.rp(956530941) & ex.Message & g.rp(956530918) & ex.ToString)
            MsgBox(g.rp(956530941) & ex.Message)
        Finally

        End Try
    End Sub

End Class
End Namespace
