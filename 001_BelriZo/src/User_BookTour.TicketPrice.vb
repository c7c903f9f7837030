' Computes a ticket price when the ask-marketing button is clicked and writes it into
' IntegerUpDownControl09. A base price is picked from AverageRating bands, shifted by an
' age-dependent percentage whose direction comes from a random draw, then floored at 5. While
' IsLoaded2 is True the handler does nothing.
Imports System.Windows

Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents canvasSubject As System.Windows.Controls.Canvas

    Private Sub ApplyPriceAdjustment(sender As Object, e As RoutedEventArgs) Handles bTicketAskmarketing.Click
        ' Switches the current thread to en-US, and this stays in effect on the thread after the
        ' handler returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)
        Dim age As Integer = BatchProcessor.GetStatValue(0, StringDecoder.GetString(1203324663))
        ' 5 is the price kept when AverageRating falls in no band.
        Dim pay As Integer = 5
        Dim percent As Integer = 0
        Dim gender As Integer = 0
        Try
            If IsLoaded2 = False Then
                ' Example: an AverageRating of 45 gives a base price of 18, while any value
                ' outside 0 to 100 leaves pay at 5.
                If AverageRating >= 0 And AverageRating <= 30 Then
                    pay = 7
                ElseIf AverageRating >= 31 And AverageRating <= 40 Then
                    pay = 10
                ElseIf AverageRating >= 41 And AverageRating <= 50 Then
                    pay = 18
                ElseIf AverageRating >= 51 And AverageRating <= 60 Then
                    pay = 20
                ElseIf AverageRating >= 61 And AverageRating <= 70 Then
                    pay = 25
                ElseIf AverageRating >= 71 And AverageRating <= 80 Then
                    pay = 35
                ElseIf AverageRating >= 81 And AverageRating <= 90 Then
                    pay = 38
                ElseIf AverageRating >= 91 And AverageRating <= 95 Then
                    pay = 45
                ElseIf AverageRating >= 96 And AverageRating <= 100 Then
                    pay = 60
                End If
                ' A draw of 1 lowers the price by the age percentage and a draw of 2 raises it.
                gender = CInt(ScoreHelpers.RandomBetween(1, 2))
                ' Younger ages get a larger swing of 50, 35, 20 or 5 percent, and ages outside 0
                ' to 90 leave pay unchanged. Example: pay 18 at age 40 gives CInt(6.3) = 6, so the
                ' price becomes 12 or 24.
                If age >= 0 And age <= 30 Then
                    percent = CInt(pay * 50 / 100)
                    If gender = 1 Then
                        pay = pay - percent
                    ElseIf gender = 2 Then
                        pay = pay + percent
                    End If
                ElseIf age >= 31 And age <= 50 Then
                    percent = CInt(pay * 35 / 100)
                    If gender = 1 Then
                        pay = pay - percent
                    ElseIf gender = 2 Then
                        pay = pay + percent
                    End If
                ElseIf age >= 51 And age <= 70 Then
                    percent = CInt(pay * 20 / 100)

                    If gender = 1 Then
                        pay = pay - percent
                    ElseIf gender = 2 Then
                        pay = pay + percent
                    End If
                ElseIf age >= 71 And age <= 90 Then
                    percent = CInt(pay * 5 / 100)
                    If gender = 1 Then
                        pay = pay - percent
                    ElseIf gender = 2 Then
                        pay = pay + percent
                    End If
                Else
                End If
                ' Example: pay 7 at age 25 gives CInt(3.5) = 4 under banker's rounding, so a
                ' reduction yields 3, which is raised here to 5.
                If pay < 5 Then
                    pay = 5
                End If
                IntegerUpDownControl09.Text = CStr(pay)
                ' The flag is set only after the price is written, so an exception leaves
                ' IsLoaded2 False and the next click tries again.
                IsLoaded2 = True
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Txt Got Fucus Section 2 Exception " & ex.Message & vbNewLine & ex.ToString)
        Finally
            age = 0
        End Try
    End Sub
End Class
