' Stand-in for the Xceed WPF toolkit (not served here): the up-down controls that the parts'
' XAML and code name, each a text box that holds a value between Minimum and Maximum, steps it
' by Increment with the arrow keys and raises ValueChanged when it changes.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.xceed.com/wpf/xaml/toolkit", "Xceed.Wpf.Toolkit")>
<Assembly: XmlnsDefinition("http://schemas.xceed.com/wpf/xaml/toolkit", "Xceed.Wpf.Toolkit.Primitives")>

Namespace Xceed.Wpf.Toolkit.Primitives

    ''' <summary>The text-holding base of the up-downs.</summary>
    Public Class InputBase
        Inherits TextBox
    End Class

End Namespace

Namespace Xceed.Wpf.Toolkit

    ''' <summary>An up-down over values of T; Value is Nothing while the text is empty.</summary>
    Public MustInherit Class UpDownBase(Of T As {Structure, IComparable(Of T)})
        Inherits Primitives.InputBase

        Private _value As Nullable(Of T)
        Private _updating As Boolean

        Public Property Minimum As T
        Public Property Maximum As T
        Public Property Increment As T
        Public Property FormatString As String = ""
        Public Property AllowSpin As Boolean = True
        Public Property ShowButtonSpinner As Boolean = True

        Public Event ValueChanged As RoutedPropertyChangedEventHandler(Of Object)

        Protected Sub New(minimumValue As T, maximumValue As T, stepValue As T)
            Minimum = minimumValue
            Maximum = maximumValue
            Increment = stepValue
        End Sub

        Protected MustOverride Function Add(a As T, b As T, sign As Integer) As T
        Protected MustOverride Function TryParse(text As String, ByRef result As T) As Boolean

        Public Property Value As Nullable(Of T)
            Get
                Return _value
            End Get
            Set(newValue As Nullable(Of T))
                If newValue.HasValue Then newValue = Clamp(newValue.Value)
                Dim old = _value
                _value = newValue
                _updating = True
                Text = If(newValue.HasValue, FormatValue(newValue.Value), "")
                _updating = False
                If Not Nullable.Equals(old, newValue) Then
                    RaiseEvent ValueChanged(Me, New RoutedPropertyChangedEventArgs(Of Object)(old, newValue))
                End If
            End Set
        End Property

        Private Function Clamp(v As T) As T
            If v.CompareTo(Minimum) < 0 Then Return Minimum
            If v.CompareTo(Maximum) > 0 Then Return Maximum
            Return v
        End Function

        Private Function FormatValue(v As T) As String
            If String.IsNullOrEmpty(FormatString) Then Return v.ToString()
            Return CType(CObj(v), IFormattable).ToString(FormatString, Nothing)
        End Function

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If _updating Then Return
            Dim parsed As T
            If Text = "" Then
                Value = Nothing
            ElseIf TryParse(Text, parsed) AndAlso parsed.CompareTo(Minimum) >= 0 AndAlso parsed.CompareTo(Maximum) <= 0 Then
                Dim old = _value
                _value = parsed
                If Not Nullable.Equals(old, _value) Then
                    RaiseEvent ValueChanged(Me, New RoutedPropertyChangedEventArgs(Of Object)(old, _value))
                End If
            End If
        End Sub

        Protected Overrides Sub OnPreviewKeyDown(e As KeyEventArgs)
            MyBase.OnPreviewKeyDown(e)
            If Not AllowSpin OrElse IsReadOnly Then Return
            Dim current As T = If(_value.HasValue, _value.Value, Minimum)
            If e.Key = Key.Up Then
                Value = Add(current, Increment, 1)
                e.Handled = True
            ElseIf e.Key = Key.Down Then
                Value = Add(current, Increment, -1)
                e.Handled = True
            End If
        End Sub

    End Class

    Public Class IntegerUpDown
        Inherits UpDownBase(Of Integer)
        Public Sub New()
            MyBase.New(Integer.MinValue, Integer.MaxValue, 1)
        End Sub
        Protected Overrides Function Add(a As Integer, b As Integer, sign As Integer) As Integer
            Return CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, CLng(a) + sign * CLng(b))))
        End Function
        Protected Overrides Function TryParse(text As String, ByRef result As Integer) As Boolean
            Return Integer.TryParse(text, Globalization.NumberStyles.Any, Nothing, result)
        End Function
    End Class

    Public Class LongUpDown
        Inherits UpDownBase(Of Long)
        Public Sub New()
            MyBase.New(Long.MinValue, Long.MaxValue, 1)
        End Sub
        Protected Overrides Function Add(a As Long, b As Long, sign As Integer) As Long
            Return CLng(Math.Max(Long.MinValue, Math.Min(Long.MaxValue, CDec(a) + sign * CDec(b))))
        End Function
        Protected Overrides Function TryParse(text As String, ByRef result As Long) As Boolean
            Return Long.TryParse(text, Globalization.NumberStyles.Any, Nothing, result)
        End Function
    End Class

    Public Class DecimalUpDown
        Inherits UpDownBase(Of Decimal)
        Public Sub New()
            MyBase.New(Decimal.MinValue, Decimal.MaxValue, 1D)
        End Sub
        Protected Overrides Function Add(a As Decimal, b As Decimal, sign As Integer) As Decimal
            Try
                Return a + sign * b
            Catch ex As OverflowException
                Return If(sign > 0, Decimal.MaxValue, Decimal.MinValue)
            End Try
        End Function
        Protected Overrides Function TryParse(text As String, ByRef result As Decimal) As Boolean
            Return Decimal.TryParse(text, Globalization.NumberStyles.Any, Nothing, result)
        End Function
    End Class

    Public Class SingleUpDown
        Inherits UpDownBase(Of Single)
        Public Sub New()
            MyBase.New(Single.MinValue, Single.MaxValue, 1.0F)
        End Sub
        Protected Overrides Function Add(a As Single, b As Single, sign As Integer) As Single
            Return a + sign * b
        End Function
        Protected Overrides Function TryParse(text As String, ByRef result As Single) As Boolean
            Return Single.TryParse(text, Globalization.NumberStyles.Any, Nothing, result)
        End Function
    End Class

End Namespace
