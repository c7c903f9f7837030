Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Threading


Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Rebuilds ComboBoxControl40 from RecordStore.cityName, adding only non-empty names; any
    ''' exception is logged instead of raised, so the list may stay partly filled.
    ''' </summary>
    Private Sub FillItemsFromArray()
        ' These culture settings stay on this thread after the method returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-en", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-en", True)
        Dim i As Integer = 0
        Try
            ComboBoxControl40.Items.Clear()
            ' Reads 26 slots, indices 0 through 25 inclusive.
            For i = 0 To 25
                If (RecordStore.cityName(i) <> String.Empty) Then
                    ComboBoxControl40.Items.Add(RecordStore.cityName(i))
                End If
            Next

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error in initializeComboBox : " & ex.Message & " ============================= " & ex.ToString)
        Finally
            i = 0
        End Try
    End Sub

End Class
