' Switches the band editor between its input canvases and fills the visible canvas's boxes from
' the shared AppState arrays for the row held in _currentRow. Each Click handler first collapses
' every other canvas and shows its own, so only one input panel is visible at a time. When the
' control is loaded and BandListBox has a selection, the handler first sets its boxes to one
' string-table entry. It then turns any zero in the row into 1 inside AppState itself, writes the
' row's values into the boxes in index order and focuses the first box. The handlers read
' _currentRow but never set it, so it must already point at the intended row.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Partial Public NotInheritable Class User_Bands
    Inherits UserControl
    Implements IComponentConnector

    ''' <summary>
    ''' Shows the first band canvas and loads the Val_pftl row into its 35 boxes: BandValue25 to
    ''' BandValue33, then BandValueBox1 to BandValueBox26.
    ''' </summary>
    Private Sub ShowBandOneInputs(sender As Object, e As RoutedEventArgs) Handles BandOneButton.Click
        ' The panel switch runs unconditionally, so a click before loading or with no selection
        ' still changes which canvas is visible but leaves its boxes untouched.
        SetPanel65.Visibility = Windows.Visibility.Collapsed : BandCanvas.Visibility = Windows.Visibility.Visible
        BandCanvas2.Visibility = Windows.Visibility.Collapsed : SetBandCanvas.Visibility = Windows.Visibility.Collapsed
        SetCanvas22.Visibility = Windows.Visibility.Collapsed : AxleCanvas.Visibility = Windows.Visibility.Collapsed

        Dim i As Integer = 0 ' Compteur

        ' Both guards only gate the fill. The row actually read is _currentRow, not
        ' BandListBox.SelectedIndex.
        If IsLoaded = True Then
            If BandListBox.SelectedIndex > -1 Then

                ' Every box gets the same string-table entry first, so if a later assignment
                ' throws, the boxes not yet reached keep that text rather than values from a
                ' previously shown row.
                BandValue25.Text = StringTable.GetString(2107480602)
                BandValue26.Text = StringTable.GetString(2107480602)
                BandValue27.Text = StringTable.GetString(2107480602)
                BandValue28.Text = StringTable.GetString(2107480602)
                BandValue29.Text = StringTable.GetString(2107480602)
                BandValue30.Text = StringTable.GetString(2107480602)
                BandValue31.Text = StringTable.GetString(2107480602)
                BandValue32.Text = StringTable.GetString(2107480602)
                BandValue33.Text = StringTable.GetString(2107480602)
                BandValueBox1.Text = StringTable.GetString(2107480602)
                BandValueBox2.Text = StringTable.GetString(2107480602)
                BandValueBox3.Text = StringTable.GetString(2107480602)
                BandValueBox4.Text = StringTable.GetString(2107480602)
                BandValueBox5.Text = StringTable.GetString(2107480602)
                BandValueBox6.Text = StringTable.GetString(2107480602)
                BandValueBox7.Text = StringTable.GetString(2107480602)
                BandValueBox8.Text = StringTable.GetString(2107480602)
                BandValueBox9.Text = StringTable.GetString(2107480602)
                BandValueBox10.Text = StringTable.GetString(2107480602)
                BandValueBox11.Text = StringTable.GetString(2107480602)
                BandValueBox12.Text = StringTable.GetString(2107480602)
                BandValueBox13.Text = StringTable.GetString(2107480602)
                BandValueBox14.Text = StringTable.GetString(2107480602)
                BandValueBox15.Text = StringTable.GetString(2107480602)
                BandValueBox16.Text = StringTable.GetString(2107480602)
                BandValueBox17.Text = StringTable.GetString(2107480602)
                BandValueBox18.Text = StringTable.GetString(2107480602)
                BandValueBox19.Text = StringTable.GetString(2107480602)
                BandValueBox20.Text = StringTable.GetString(2107480602)
                BandValueBox21.Text = StringTable.GetString(2107480602)
                BandValueBox22.Text = StringTable.GetString(2107480602)
                BandValueBox23.Text = StringTable.GetString(2107480602)
                BandValueBox24.Text = StringTable.GetString(2107480602)
                BandValueBox25.Text = StringTable.GetString(2107480602)
                BandValueBox26.Text = StringTable.GetString(2107480602)

                ' This rewrites the shared array, not a copy, so zeros become 1 for every later
                ' reader of AppState. For example, a stored 0 becomes 1 and is shown as "1", while
                ' a stored 7 is left alone. The loop covers 36 slots, 0 through 35, one more than
                ' the 35 boxes filled below.
                For i = 0 To 35
                    If AppState.Val_pftl(_currentRow, i) = 0 Then AppState.Val_pftl(_currentRow, i) = 1
                Next

                ' The column index follows box order: columns 0 to 8 go to BandValue25 to
                ' BandValue33, and column 9 plus n goes to BandValueBox(n+1). The numeric value
                ' reaches Text through Visual Basic's implicit conversion to String.
                BandValue25.Text = AppState.Val_pftl(_currentRow, 0)
                BandValue26.Text = AppState.Val_pftl(_currentRow, 1)
                BandValue27.Text = AppState.Val_pftl(_currentRow, 2)
                BandValue28.Text = AppState.Val_pftl(_currentRow, 3)
                BandValue29.Text = AppState.Val_pftl(_currentRow, 4)
                BandValue30.Text = AppState.Val_pftl(_currentRow, 5)
                BandValue31.Text = AppState.Val_pftl(_currentRow, 6)
                BandValue32.Text = AppState.Val_pftl(_currentRow, 7)
                BandValue33.Text = AppState.Val_pftl(_currentRow, 8)
                BandValueBox1.Text = AppState.Val_pftl(_currentRow, 9)
                BandValueBox2.Text = AppState.Val_pftl(_currentRow, 10)
                BandValueBox3.Text = AppState.Val_pftl(_currentRow, 11)
                BandValueBox4.Text = AppState.Val_pftl(_currentRow, 12)
                BandValueBox5.Text = AppState.Val_pftl(_currentRow, 13)
                BandValueBox6.Text = AppState.Val_pftl(_currentRow, 14)
                BandValueBox7.Text = AppState.Val_pftl(_currentRow, 15)
                BandValueBox8.Text = AppState.Val_pftl(_currentRow, 16)
                BandValueBox9.Text = AppState.Val_pftl(_currentRow, 17)
                BandValueBox10.Text = AppState.Val_pftl(_currentRow, 18)
                BandValueBox11.Text = AppState.Val_pftl(_currentRow, 19)
                BandValueBox12.Text = AppState.Val_pftl(_currentRow, 20)
                BandValueBox13.Text = AppState.Val_pftl(_currentRow, 21)
                BandValueBox14.Text = AppState.Val_pftl(_currentRow, 22)
                BandValueBox15.Text = AppState.Val_pftl(_currentRow, 23)
                BandValueBox16.Text = AppState.Val_pftl(_currentRow, 24)
                BandValueBox17.Text = AppState.Val_pftl(_currentRow, 25)
                BandValueBox18.Text = AppState.Val_pftl(_currentRow, 26)
                BandValueBox19.Text = AppState.Val_pftl(_currentRow, 27)
                BandValueBox20.Text = AppState.Val_pftl(_currentRow, 28)
                BandValueBox21.Text = AppState.Val_pftl(_currentRow, 29)
                BandValueBox22.Text = AppState.Val_pftl(_currentRow, 30)
                BandValueBox23.Text = AppState.Val_pftl(_currentRow, 31)
                BandValueBox24.Text = AppState.Val_pftl(_currentRow, 32)
                BandValueBox25.Text = AppState.Val_pftl(_currentRow, 33)
                BandValueBox26.Text = AppState.Val_pftl(_currentRow, 34)

                ' Focus goes to the first box so typing starts at column 0.
                BandValue25.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as ShowBandOneInputs, but it shows BandCanvas2 and fills nine controls from
    ''' columns 0 to 8 of Val_pftx.
    ''' </summary>
    Private Sub ShowBandTwoInputs(sender As Object, e As RoutedEventArgs) Handles BandTwoButton.Click
        SetPanel65.Visibility = Windows.Visibility.Collapsed : BandCanvas.Visibility = Windows.Visibility.Collapsed
        BandCanvas2.Visibility = Windows.Visibility.Visible : SetBandCanvas.Visibility = Windows.Visibility.Collapsed
        SetCanvas22.Visibility = Windows.Visibility.Collapsed : AxleCanvas.Visibility = Windows.Visibility.Collapsed

        Dim i As Integer = 0 ' Compteur

        ' Without a load or a selection, only the canvas switch above takes effect.
        If IsLoaded = True Then
            If BandListBox.SelectedIndex > -1 Then

                ' The two up-down controls are set through their Text property along with the
                ' seven boxes, so all nine controls start from the same string-table entry.
                BandValueBox29.Text = StringTable.GetString(2107480602)
                BandValueBox30.Text = StringTable.GetString(2107480602)
                BandValueBox31.Text = StringTable.GetString(2107480602)
                BandValueBox32.Text = StringTable.GetString(2107480602)
                BandValueBox33.Text = StringTable.GetString(2107480602)
                BandValueBox34.Text = StringTable.GetString(2107480602)
                BandValueBox35.Text = StringTable.GetString(2107480602)
                SetFirstUpDown.Text = StringTable.GetString(2107480602)
                SetSecondUpDown.Text = StringTable.GetString(2107480602)

                ' The bound is 8 here, matching exactly the nine controls filled below. As in the
                ' first handler, the zero-to-1 change persists in AppState.
                For i = 0 To 8
                    If AppState.Val_pftx(_currentRow, i) = 0 Then AppState.Val_pftx(_currentRow, i) = 1
                Next

                ' Columns 0 to 6 go to BandValueBox29 to BandValueBox35, column 7 goes to
                ' SetFirstUpDown and column 8 goes to SetSecondUpDown.
                BandValueBox29.Text = AppState.Val_pftx(_currentRow, 0)
                BandValueBox30.Text = AppState.Val_pftx(_currentRow, 1)
                BandValueBox31.Text = AppState.Val_pftx(_currentRow, 2)
                BandValueBox32.Text = AppState.Val_pftx(_currentRow, 3)
                BandValueBox33.Text = AppState.Val_pftx(_currentRow, 4)
                BandValueBox34.Text = AppState.Val_pftx(_currentRow, 5)
                BandValueBox35.Text = AppState.Val_pftx(_currentRow, 6)
                SetFirstUpDown.Text = AppState.Val_pftx(_currentRow, 7)
                SetSecondUpDown.Text = AppState.Val_pftx(_currentRow, 8)

                ' Focus lands on the first of the seven boxes, which holds column 0.
                BandValueBox29.Focus()
            End If
        End If
    End Sub

End Class
