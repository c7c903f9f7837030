' Moves track strings between a list box and a set of labels that act as numbered slots. Each
' SwapSelectedIntoSlot handler takes the list's selected item and puts it into one label. If that
' label already holds text, the old text is appended back to the list, so a swap never drops a
' track. Each ReturnContentToList handler empties one label back into the list and resets it to
' the "No Selection" marker, which, like empty text, marks a slot as free for the swap handlers.
' The labels and the list are the only shared state, and every handler logs exceptions through
' ErrorLogger instead of rethrowing them.
Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Slot 1 is backed by infoLabel13, which is also the label that ReturnContentToList6 empties,
    ''' so those two buttons act on the same slot. The parameter named e carries the sender and [as]
    ''' carries the event args; neither is read.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot1(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot1Button.Click
        Dim tempText As String = String.Empty
        Try
            ' With no selected item the index is -1 and the empty branch makes the click do
            ' nothing, so SelectedItem is never read as Nothing in the steps below.
            If trackListBox.SelectedIndex() = -1 Then
            Else
                ' A slot counts as free when it shows the "No Selection" marker or empty text; VB
                ' string comparison treats a Nothing content as empty, so a label that was never
                ' set also counts as free. Or evaluates both comparisons, unlike OrElse, which has
                ' no side effect here.
                If CStr(infoLabel13.Content) = "No Selection" Or CStr(infoLabel13.Content) = String.Empty Then
                    ' The label must be filled before Remove runs, because once the selected item
                    ' leaves the list the selection is cleared and SelectedItem no longer yields
                    ' the track.
                    infoLabel13.Content = CStr(trackListBox.SelectedItem)
                    ' Items.Remove deletes the first item equal to its argument, so when the list
                    ' holds two identical track strings the earlier one is removed even if the
                    ' later one was selected.
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    'Replace content of chosen label with the selected list item
                    'Store content of chosen label
                    tempText = CStr(infoLabel13.Content)
                    'Put selected list item in the label
                    infoLabel13.Content = CStr(trackListBox.SelectedItem)
                    'Remove selected list item
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    'Add stored content back to the list
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ' Any exception, such as an InvalidCastException when the selected item or the label
            ' content cannot be converted to String, is logged with its message and full stack
            ' text and then swallowed. The list and label stay as they were at the point of
            ' failure.
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as slot 1, applied to infoLabel15.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot2(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot2Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel15.Content) = "No Selection" Or CStr(infoLabel15.Content) = String.Empty Then
                    infoLabel15.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    ' Example: the label holds "B" and the list is A, C with C selected.
                    ' Afterwards the label shows "C" and the list reads A, B, because the
                    ' displaced text is appended at the end instead of taking C's old position.
                    tempText = CStr(infoLabel15.Content)
                    infoLabel15.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel17.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot3(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot3Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel17.Content) = "No Selection" Or CStr(infoLabel17.Content) = String.Empty Then
                    infoLabel17.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel17.Content)
                    infoLabel17.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel19.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot4(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot4Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel19.Content) = "No Selection" Or CStr(infoLabel19.Content) = String.Empty Then
                    infoLabel19.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                Else
                    tempText = CStr(infoLabel19.Content)
                    infoLabel19.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel21.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot5(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot5Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel21.Content) = "No Selection" Or CStr(infoLabel21.Content) = String.Empty Then
                    infoLabel21.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel21.Content)
                    infoLabel21.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel23.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot6(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot6Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel23.Content) = "No Selection" Or CStr(infoLabel23.Content) = String.Empty Then
                    infoLabel23.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel23.Content)
                    infoLabel23.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel25.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot7(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot7Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel25.Content) = "No Selection" Or CStr(infoLabel25.Content) = String.Empty Then
                    infoLabel25.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel25.Content)
                    infoLabel25.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel27.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot8(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot8Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel27.Content) = "No Selection" Or CStr(infoLabel27.Content) = String.Empty Then
                    infoLabel27.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel27.Content)
                    infoLabel27.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel29.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot9(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot9Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel29.Content) = "No Selection" Or CStr(infoLabel29.Content) = String.Empty Then
                    infoLabel29.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel29.Content)
                    infoLabel29.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Slot 10 targets infoLabel1 instead of continuing the odd-numbered run that ended at
    ''' infoLabel29; the free-slot test, the fill-before-remove order and the append of displaced
    ''' text all match slot 1.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot10(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot10Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel1.Content) = "No Selection" Or CStr(infoLabel1.Content) = String.Empty Then
                    infoLabel1.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel1.Content)
                    infoLabel1.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same swap as slot 1, applied to infoLabel31.
    ''' </summary>
    Private Sub SwapSelectedIntoSlot11(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles SwapSelectedIntoSlot11Button.Click
        Dim tempText As String = String.Empty
        Try
            If trackListBox.SelectedIndex() = -1 Then
            Else
                If CStr(infoLabel31.Content) = "No Selection" Or CStr(infoLabel31.Content) = String.Empty Then
                    infoLabel31.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)

                Else
                    tempText = CStr(infoLabel31.Content)
                    infoLabel31.Content = CStr(trackListBox.SelectedItem)
                    trackListBox.Items.Remove(trackListBox.SelectedItem)
                    trackListBox.Items.Add(tempText)
                End If
            End If

        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally
            tempText = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Empties infoLabel3 back into the list. Unlike the swap handlers, it needs no list selection
    ''' and reads no list state, so it works even when nothing is selected.
    ''' </summary>
    Private Sub ReturnContentToList1(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ReturnContentToList1Button.Click

        Try

            ' A free slot returns early, so repeated clicks do not add "No Selection" or blank
            ' entries to the list; Exit Sub still passes through the empty Finally block.
            If CStr(infoLabel3.Content) = "No Selection" Or CStr(infoLabel3.Content) = String.Empty Then
                Exit Sub
            End If

            ' The content is added as the raw object, not through CStr, so whatever the label held
            ' goes back to the end of the list unconverted. It does not return to the position it
            ' had before it was swapped out.
            trackListBox.Items.Add(infoLabel3.Content)
            ' Resetting to the marker lets the next swap into this slot take the plain fill path,
            ' so nothing is pushed back into the list a second time.
            infoLabel3.Content = "No Selection"


        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same return steps as ReturnContentToList1, applied to infoLabel5.
    ''' </summary>
    Private Sub ReturnContentToList2(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ReturnContentToList2Button.Click

        Try

            If CStr(infoLabel5.Content) = "No Selection" Or CStr(infoLabel5.Content) = String.Empty Then
                Exit Sub
            End If

            trackListBox.Items.Add(infoLabel5.Content)
            infoLabel5.Content = "No Selection"


        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same return steps as ReturnContentToList1, applied to infoLabel7.
    ''' </summary>
    Private Sub ReturnContentToList3(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ReturnContentToList3Button.Click

        Try

            If CStr(infoLabel7.Content) = "No Selection" Or CStr(infoLabel7.Content) = String.Empty Then
                Exit Sub
            End If

            trackListBox.Items.Add(infoLabel7.Content)
            infoLabel7.Content = "No Selection"


        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same return steps as ReturnContentToList1, applied to infoLabel9.
    ''' </summary>
    Private Sub ReturnContentToList4(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ReturnContentToList4Button.Click

        Try

            If CStr(infoLabel9.Content) = "No Selection" Or CStr(infoLabel9.Content) = String.Empty Then
                Exit Sub
            End If

            trackListBox.Items.Add(infoLabel9.Content)
            infoLabel9.Content = "No Selection"


        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same return steps as ReturnContentToList1, applied to infoLabel11.
    ''' </summary>
    Private Sub ReturnContentToList5(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ReturnContentToList5Button.Click

        Try

            If CStr(infoLabel11.Content) = "No Selection" Or CStr(infoLabel11.Content) = String.Empty Then
                Exit Sub
            End If

            trackListBox.Items.Add(infoLabel11.Content)
            infoLabel11.Content = "No Selection"


        Catch ex As Exception
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Empties infoLabel13, the same label that SwapSelectedIntoSlot1 fills, so this button undoes
    ''' whatever slot 1 received.
    ''' </summary>
    Private Sub ReturnContentToList6(ByVal e As Object, ByVal [as] As System.Windows.RoutedEventArgs) Handles ReturnContentToList6Button.Click

        Try

            ' The free-slot test matches the one in SwapSelectedIntoSlot1, so both handlers agree
            ' on when infoLabel13 is empty.
            If CStr(infoLabel13.Content) = "No Selection" Or CStr(infoLabel13.Content) = String.Empty Then
                Exit Sub
            End If

            trackListBox.Items.Add(infoLabel13.Content)
            infoLabel13.Content = "No Selection"


        Catch ex As Exception
            ' Failures are logged and swallowed like in the swap handlers. If Add throws, the
            ' reset line is skipped and the label keeps its content, so the track is not lost from
            ' both places.
            ErrorLogger.WriteErrorLog("Error: " & ex.Message & vbCrLf & ex.ToString)
        Finally

        End Try
    End Sub
End Class
