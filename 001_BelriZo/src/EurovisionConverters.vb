Imports System.Globalization
Imports System.Windows.Data

' Value converters the Eurovision screen declares among its resources.

' A date as the screen shows it (short date); anything else passes through.
Public Class DateConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If TypeOf value Is Date Then
            Return CDate(value).ToShortDateString()
        End If
        Return value
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim result As Date
        If Date.TryParse(CStr(value), result) Then
            Return result
        End If
        Return value
    End Function
End Class

' A number with thousands separators and no decimals.
Public Class NumberConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If IsNumeric(value) Then
            Return CDbl(value).ToString("N0", culture)
        End If
        Return value
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim result As Double
        If Double.TryParse(CStr(value), NumberStyles.Number, culture, result) Then
            Return result
        End If
        Return value
    End Function
End Class

' A hype level of 0 to 100 as the 0 to 1 fill of the screen's bars (Maximum 1).
Public Class HypeConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If IsNumeric(value) Then
            Return Math.Max(0, Math.Min(1, CDbl(value) / 100))
        End If
        Return 0.0
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        If IsNumeric(value) Then
            Return CDbl(value) * 100
        End If
        Return 0.0
    End Function
End Class
