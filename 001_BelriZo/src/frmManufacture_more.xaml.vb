' A modal WPF window splits a production run of one product over four quantity fields (USA,
' Europe, UK, Asia). Each field is bound to one of the product's four material slots: USA to 0,
' Europe to 1, UK to 2 and Asia to 3. On load it finds the product record for
' ManufactureRelease.club and ManufactureRelease.product, copies its material ids into gres and
' resolves each to an a_id index in treffer. The four ValueChanged handlers price their quantity
' against a_preis and set the gwas and gvres values that bplusvates needs. bplusvates books
' finance costs and adds one order per positive field to the shared c_* arrays; it and closeyes
' both set ManufactureWindow.vender_end before closing.
Imports System.Globalization
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Windows
Public Partial Class frmManufacture_more
    ''' <summary>
    ''' Last cost computed per field, quantity times the a_preis of that field's material: USA uses
    ''' slot 0, UK slot 2, Europe slot 1 and Asia slot 3. Each stays 0 until its handler runs, and
    ''' bplusvates passes it as the booking amount.
    ''' </summary>
    Dim artnospendUSA As Long = 0
    Dim artnospendUK As Long = 0
    Dim artnospendEu As Long = 0
    Dim artnospendAsia As Long = 0
    Dim costsum As Long = 0

    ''' <summary>
    ''' Sum of all four field costs, rebuilt by every quantity handler and shown in
    ''' lblTotalcostsDis. It covers every field, not only USA.
    ''' </summary>
    Dim costUsa As Long = 0


    ''' <summary>
    ''' Per material slot, the a_id index found at load; it becomes c_res of a queued order. A slot
    ''' with no match keeps its earlier value, 0 on first load.
    ''' </summary>
    Dim treffer(3) As Integer
    ''' <summary>
    ''' Per slot, set by the quantity handlers and False until that handler has found the material.
    ''' </summary>
    Dim gwas(3) As Boolean
    ''' <summary>
    ''' gres holds the four material ids of the matched product record. gvres holds, per slot, that
    ''' material's a_ort, filled by the quantity handlers.
    ''' </summary>
    Dim gres(3), gvres(3) As String
    ''' <summary>
    ''' Index of the matched product record: gvquality for cont = 1, gquality for cont = 2. Neither
    ''' is read again in this window.
    ''' </summary>
    Dim gquality, gvquality As Integer


    ''' <summary>
    ''' Runs once, from the Loaded handler. ManufactureRelease.cont picks the table: 1 searches m_rt
    ''' and m_gname, 2 searches v_rtL and v_rtP, each over indexes 0 to 2000 and matching club and
    ''' product together. Any other value leaves gres unset. An exception is shown through
    ''' exact.show, and the window stays open with whatever was filled so far.
    ''' </summary>
    Private Sub frmManufactureLoad()
        ' Sets the German culture on the UI thread, so later text-to-number conversions of the
        ' quantity fields and the GameDate formatting in this window follow it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(txtcultureInfo.de_De, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(txtcultureInfo.de_De, True)
        Dim y, x As Integer
        Try


            ' With no match the loop stops at y = 2001, and gres keeps its previous contents.
            If ManufactureRelease.cont = 1 Then
                y = 0
                Do
                    If m_rt(y) = ManufactureRelease.club And m_gname(y) = ManufactureRelease.product Then
                        gvquality = y
                        gres(0) = m_resA(y, 0)
                        gres(1) = m_resA(y, 1)
                        gres(2) = m_resA(y, 2)
                        gres(3) = m_resA(y, 3)
                        Exit Do
                    Else
                        y = y + 1
                    End If
                Loop Until y > 2000
            ElseIf ManufactureRelease.cont = 2 Then
                y = 0
                Do
                    If v_rtL(y) = ManufactureRelease.club And v_rtP(y) = ManufactureRelease.product Then
                        gquality = y
                        gres(0) = v_resA(y, 0)
                        gres(1) = v_resA(y, 1)
                        gres(2) = v_resA(y, 2)
                        gres(3) = v_resA(y, 3)
                        Exit Do
                    Else
                        y = y + 1
                    End If
                Loop Until y > 2000
            End If

            ' Resolves each material id to its a_id index within 0 to 150. Example: if gres(2)
            ' equals a_id(17), treffer(2) becomes 17 and an order from the UK field later stores
            ' c_res = 17.
            x = 0
            Do
                y = 0
                Do
                    If a_id(y) = gres(x) Then
                        treffer(x) = y
                        Exit Do
                    Else
                        y = y + 1
                    End If
                Loop Until y > 150
                x = x + 1
            Loop Until x > 3

        Catch Ex As Exception
            exact.show(txtSYS.ErrorPrefix & Ex.Message & txtSYS.DetailsPrefix & Ex.ToString)
        Finally
            y = 0
            x = 0

        End Try

    End Sub
    ''' <summary>
    ''' Disabling the owner first makes this window act modally; the Unloaded handler re-enables it.
    ''' </summary>
    Private Sub frmManufactureIngredi_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Owner.IsEnabled = False
        frmManufactureLoad()

    End Sub

    ''' <summary>
    ''' Leaves without booking or queuing anything, yet still sets ManufactureWindow.vender_end to
    ''' True, as the confirm path does.
    ''' </summary>
    Private Sub closeyes(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles bClose.Click
        ManufactureWindow.vender_end = True

        Owner.Focus()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Confirms: books the field costs, queues the orders, then closes. Close is inside the Try, so
    ''' after an exception the window stays open, and bookings or orders already made are not
    ''' undone.
    ''' </summary>
    Private Sub bplusvates(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles bManu_more_album.Click
        Thread.CurrentThread.CurrentCulture = New CultureInfo(txtcultureInfo.de_De, True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(txtcultureInfo.de_De, True)
        Dim y As Integer = 0
        Try


            ' Finance costs are booked only for materials whose gwas flag is False. Each booking
            ' calls ccreate_finance_cost twice, once for pers.AccountCodeList(0) and once for the
            ' material's location.
            If gwas(0) Then
            Else
                If Not gwas(0) Then
                    ' The first call uses pers.AccountCodeList(0) for both account arguments and
                    ' the second uses gvres(0). Both carry artnospendUSA, which is still 0 if the
                    ' USA field never changed.
                    ccreate_finance_cost(pers.AccountCodeList(0), txtManufactBoost_1, artnospendUSA, pers.AccountCodeList(0), txtManufactBoost)
                    ccreate_finance_cost(gvres(0), txtManufactBoost_1, artnospendUSA, gvres(0), txtManufactBoost)
                End If

            End If

            If gwas(1) Then
            Else
                If Not gwas(1) Then
                    ' gwas(1) belongs to the Europe field, so the Europe amount is booked here,
                    ' while gwas(2) below pairs with UK.
                    ccreate_finance_cost(pers.AccountCodeList(0), txtManufactBoost_1, artnospendEu, pers.AccountCodeList(0), txtManufactBoost)
                    ccreate_finance_cost(gvres(1), txtManufactBoost_1, artnospendEu, gvres(1), txtManufactBoost)
                End If

            End If

            If gwas(2) Then
            Else
                If Not gwas(2) Then
                    ccreate_finance_cost(pers.AccountCodeList(0), txtManufactBoost_1, artnospendUK, pers.AccountCodeList(0), txtManufactBoost)
                    ccreate_finance_cost(gvres(2), txtManufactBoost_1, artnospendUK, gvres(2), txtManufactBoost)
                End If

            End If

            If gwas(3) Then
            Else
                If Not gwas(3) Then
                    ccreate_finance_cost(pers.AccountCodeList(0), txtManufactBoost_1, artnospendAsia, pers.AccountCodeList(0), txtManufactBoost)
                    ccreate_finance_cost(gvres(3), txtManufactBoost_1, artnospendAsia, gvres(3), txtManufactBoost)
                End If

            End If


            ' Each region with a positive quantity takes the first c_stamp slot that is Nothing
            ' among indexes 0 to 100. If all 101 slots are taken, that region's order is not
            ' queued and no message appears.
            If ManufactureRelease.cont = 1 Then
                ' The text is compared with 0 through late binding under the German culture. An
                ' entry that cannot convert raises an exception that the Catch shows, after
                ' earlier fields may already have been booked and queued.
                If Not txtDisUSA.Text = String.Empty Then
                    If txtDisUSA.Text > 0 Then
                        Dim i As Integer = 0
                        Do
                            ' A slot is free while c_stamp is Nothing; writing the stamp marks it
                            ' as taken.
                            If c_stamp(i) = Nothing Then
                                ' The stamp is the game date formatted with txtT.tProd.
                                c_stamp(i) = GameDate.ToString(txtT.tProd)
                                c_owner(i) = ManufactureRelease.club
                                c_prod(i) = ManufactureRelease.product
                                ' c_stueck takes the quantity text as entered. c_res gets the a_id
                                ' index of slot 0, c_spots the field number (0 USA, 1 Europe, 2
                                ' UK, 3 Asia) and c_kind the value of cont, here 1.
                                c_stueck(i) = txtDisUSA.Text
                                c_res(i) = treffer(0)
                                c_spots(i) = 0
                                c_kind(i) = 1
                                Exit Do
                            Else
                                i += 1
                            End If
                        Loop Until i > 100
                    End If
                End If
                If Not txtDisEuro.Text = String.Empty Then
                    If txtDisEuro.Text > 0 Then
                        Dim i As Integer = 0
                        Do
                            If c_stamp(i) = Nothing Then
                                c_stamp(i) = GameDate.ToString(txtT.tProd)
                                c_owner(i) = ManufactureRelease.club
                                c_prod(i) = ManufactureRelease.product
                                c_stueck(i) = txtDisEuro.Text
                                c_res(i) = treffer(1)
                                c_spots(i) = 1
                                c_kind(i) = 1
                                Exit Do
                            Else
                                i += 1
                            End If
                        Loop Until i > 100
                    End If
                End If
                If Not txtDisUK.Text = String.Empty Then
                    If txtDisUK.Text > 0 Then
                        Dim i As Integer = 0
                        Do
                            If c_stamp(i) = Nothing Then
                                c_stamp(i) = GameDate.ToString(txtT.tProd)
                                c_owner(i) = ManufactureRelease.club
                                c_prod(i) = ManufactureRelease.product
                                c_stueck(i) = txtDisUK.Text
                                c_res(i) = treffer(2)
                                c_spots(i) = 2
                                c_kind(i) = 1
                                Exit Do
                            Else
                                i += 1
                            End If
                        Loop Until i > 100
                    End If
                End If
                If Not txtDisAsia.Text = String.Empty Then
                        If txtDisAsia.Text > 0 Then
                            Dim i As Integer = 0
                            Do
                                If c_stamp(i) = Nothing Then
                                    c_stamp(i) = GameDate.ToString(txtT.tProd)
                                    c_owner(i) = ManufactureRelease.club
                                    c_prod(i) = ManufactureRelease.product
                                    c_stueck(i) = txtDisAsia.Text
                                    c_res(i) = treffer(3)
                                    c_spots(i) = 3
                                    c_kind(i) = 1
                                    Exit Do
                                Else
                                    i += 1
                                End If
                            Loop Until i > 100
                        End If
                End If

            ElseIf ManufactureRelease.cont = 2 Then
                ' For cont = 2, non-empty is tested as a string comparison greater than
                ' String.Empty. The steps otherwise match the cont = 1 branch, except that c_kind
                ' becomes 2.
                If (txtDisUSA.Text > String.Empty) Then
                    If txtDisUSA.Text > 0 Then
                        Dim i As Integer = 0
                        Do
                            If c_stamp(i) = Nothing Then
                                c_stamp(i) = GameDate.ToString(txtT.tProd)
                                c_owner(i) = ManufactureRelease.club
                                c_prod(i) = ManufactureRelease.product
                                c_stueck(i) = txtDisUSA.Text
                                c_res(i) = treffer(0)
                                c_spots(i) = 0
                                c_kind(i) = 2
                                Exit Do
                            Else
                                i += 1
                            End If
                        Loop Until i > 100
                    End If
                End If

                If (txtDisEuro.Text > String.Empty) Then
                    If txtDisEuro.Text > 0 Then
                        Dim i As Integer = 0
                        Do
                            If c_stamp(i) = Nothing Then
                                c_stamp(i) = GameDate.ToString(txtT.tProd)
                                c_owner(i) = ManufactureRelease.club
                                c_prod(i) = ManufactureRelease.product
                                c_stueck(i) = txtDisEuro.Text
                                c_res(i) = treffer(1)
                                c_spots(i) = 1
                                c_kind(i) = 2
                                Exit Do
                            Else
                                i += 1
                            End If
                        Loop Until i > 100
                    End If
                End If

                If (txtDisUK.Text > String.Empty) Then
                    If txtDisUK.Text > 0 Then
                        Dim i As Integer = 0
                        Do
                            If c_stamp(i) = Nothing Then
                                c_stamp(i) = GameDate.ToString(txtT.tProd)
                                c_owner(i) = ManufactureRelease.club
                                c_prod(i) = ManufactureRelease.product
                                c_stueck(i) = txtDisUK.Text
                                c_res(i) = treffer(2)
                                c_spots(i) = 2
                                c_kind(i) = 2
                                Exit Do
                            Else
                                i += 1
                            End If
                        Loop Until i > 100
                    End If
                End If

                If (txtDisAsia.Text > String.Empty) Then
                    If txtDisAsia.Text > 0 Then
                        Dim i As Integer = 0
                        Do
                            If c_stamp(i) = Nothing Then
                                c_stamp(i) = GameDate.ToString(txtT.tProd)
                                c_owner(i) = ManufactureRelease.club
                                c_prod(i) = ManufactureRelease.product
                                c_stueck(i) = txtDisAsia.Text
                                c_res(i) = treffer(3)
                                c_spots(i) = 3
                                c_kind(i) = 2
                                Exit Do
                            Else
                                i += 1
                            End If
                        Loop Until i > 100
                    End If
                End If

            End If

            ' Reached only when no exception occurred.
            ManufactureWindow.vender_end = True

            Owner.Focus()
            Me.Close()
        Catch Ex As Exception
            exact.show(txtSYS.ErrorPrefix & Ex.Message & txtSYS.DetailsPrefix & Ex.ToString)
        Finally
            y = 0
        End Try
    End Sub
    ''' <summary>
    ''' Runs however the window closes. It re-enables the owner and clears ManufactureWindow.info.
    ''' </summary>
    Private Sub frmManufactureIngredi_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        Owner.IsEnabled = True
        Owner.Focus()
        ManufactureWindow.info = String.Empty
    End Sub
    ''' <summary>
    ''' Reprices material slot 0 when the USA quantity changes. An empty or negative entry returns
    ''' at once, so the stored cost, gwas(0), gvres(0) and the labels keep their last values.
    ''' </summary>
    Private Sub chgDisUSA(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles txtDisUSA.ValueChanged
        Dim nr As Long = 0
        Dim cost As Long = 0
        If Not txtDisUSA.Text = String.Empty AndAlso txtDisUSA.Text >= 0 Then
            nr = txtDisUSA.Text
            Dim i As Integer = 0
            Do
                ' Looks up material gres(0) in indexes 0 to 150. With no match, the labels and the
                ' stored region cost keep their previous values.
                If gres(0) = a_id(i) Then
                    If a_ort(i) = txtcountry.de_De Then
                        ' At confirmation, gwas(0) = True (the material is located in
                        ' txtcountry.de_De) skips booking for that material.
                        gwas(0) = True
                    Else
                        gwas(0) = False
                    End If

                    ' gvres(0) is used as the second booking target at confirmation.
                    gvres(0) = a_ort(i)
                    ' Example: quantity 3 and an a_preis of 250 give 750. With Europe at 100 and
                    ' the other fields at 0, costUsa becomes 850.
                    cost = nr * a_preis(i)

                    artnospendUSA = cost

                    ' The total is rebuilt from all four stored parts, so fields can change in any
                    ' order and each change replaces only its own part.
                    costUsa = artnospendUSA + artnospendUK + artnospendEu + artnospendAsia
                    lblCostUsa.Content = Convert.ToDecimal(cost).ToString()

                    lblTotalcostsDis.Content = Convert.ToDecimal(costUsa).ToString()
                    Exit Do
                Else
                    i = i + 1
                End If
            Loop Until i > 150
        End If
    End Sub

    ''' <summary>
    ''' Same steps as chgDisUSA for material slot 1, writing artnospendEu, gwas(1) and gvres(1) and
    ''' showing the part in lblCostEurope.
    ''' </summary>
    Private Sub chgDisEu(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles txtDisEuro.ValueChanged

        Dim nr As Long = 0
        Dim cost As Long = 0
        If Not txtDisEuro.Text = String.Empty AndAlso txtDisEuro.Text >= 0 Then
            nr = txtDisEuro.Text
            Dim i As Integer = 0
            Do
                If gres(1) = a_id(i) Then
                    If a_ort(i) = txtcountry.de_De Then
                        gwas(1) = True
                    Else
                        gwas(1) = False
                    End If
                    gvres(1) = a_ort(i)
                    cost = nr * a_preis(i)

                    artnospendEu = cost

                    costUsa = artnospendUSA + artnospendUK + artnospendEu + artnospendAsia
                    lblCostEurope.Content = Convert.ToDecimal(cost).ToString()
                    lblTotalcostsDis.Content = Convert.ToDecimal(costUsa).ToString()

                    Exit Do
                Else
                    i = i + 1
                End If
            Loop Until i > 150
        End If

    End Sub


    ''' <summary>
    ''' Same steps as chgDisUSA for material slot 2, writing artnospendUK, gwas(2) and gvres(2) and
    ''' showing the part in lblCostUk.
    ''' </summary>
    Private Sub chgDisUK(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles txtDisUK.ValueChanged
        Dim nr As Long = 0
        Dim cost As Long
        If Not txtDisUK.Text = String.Empty AndAlso txtDisUK.Text >= 0 Then
            nr = txtDisUK.Text
            Dim i As Integer = 0
            Do
                If gres(2) = a_id(i) Then
                    If a_ort(i) = txtcountry.de_De Then
                        gwas(2) = True
                    Else
                        gwas(2) = False
                    End If
                    gvres(2) = a_ort(i)
                    cost = nr * a_preis(i)

                    artnospendUK = cost

                    costUsa = artnospendUSA + artnospendUK + artnospendEu + artnospendAsia
                    lblCostUk.Content = Convert.ToDecimal(cost).ToString()
                    lblTotalcostsDis.Content = Convert.ToDecimal(costUsa).ToString()


                    Exit Do
                Else
                    i = i + 1
                End If
            Loop Until i > 150
        End If
    End Sub

    ''' <summary>
    ''' Same steps as chgDisUSA for material slot 3, writing artnospendAsia, gwas(3) and gvres(3). A
    ''' quantity of 0 removes this part from the total; bplusvates then queues nothing for Asia but
    ''' still books 0 when gwas(3) is False.
    ''' </summary>
    Private Sub chgDisAsia(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles txtDisAsia.ValueChanged
        Dim nr As Long = 0
        Dim cost As Long
        If Not txtDisAsia.Text = String.Empty AndAlso txtDisAsia.Text >= 0 Then
            nr = txtDisAsia.Text
            Dim i As Integer = 0
            Do
                If gres(3) = a_id(i) Then
                    If a_ort(i) = txtcountry.de_De Then
                        gwas(3) = True
                    Else
                        gwas(3) = False
                    End If
                    gvres(3) = a_ort(i)
                    cost = nr * a_preis(i)

                    artnospendAsia = cost
                    costUsa = artnospendUSA + artnospendUK + artnospendEu + artnospendAsia
                    lblCostAsia.Content = Convert.ToDecimal(cost).ToString()
                    lblTotalcostsDis.Content = Convert.ToDecimal(costUsa).ToString()

                    Exit Do
                Else
                    i = i + 1
                End If
            Loop Until i > 150
        End If
    End Sub

End Class
