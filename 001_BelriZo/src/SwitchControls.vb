Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media

' The program's own on/off switches (Controls:SwitchButton and Controls:ToggleSwitch in the XAML):
' a toggle button painted with OnSwitchBrush while checked and OffSwitchBrush while not.
Public Class SwitchButton
    Inherits ToggleButton

    Public Shared ReadOnly OnSwitchBrushProperty As DependencyProperty = DependencyProperty.Register("OnSwitchBrush", GetType(Brush), GetType(SwitchButton), New PropertyMetadata(Brushes.Green, AddressOf OnLookChanged))
    Public Shared ReadOnly OffSwitchBrushProperty As DependencyProperty = DependencyProperty.Register("OffSwitchBrush", GetType(Brush), GetType(SwitchButton), New PropertyMetadata(Brushes.LightGray, AddressOf OnLookChanged))

    Public Property OnSwitchBrush As Brush
        Get
            Return CType(GetValue(OnSwitchBrushProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(OnSwitchBrushProperty, value)
        End Set
    End Property

    Public Property OffSwitchBrush As Brush
        Get
            Return CType(GetValue(OffSwitchBrushProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(OffSwitchBrushProperty, value)
        End Set
    End Property

    Private Shared Sub OnLookChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        CType(d, SwitchButton).UpdateLook()
    End Sub

    Protected Overrides Sub OnInitialized(e As EventArgs)
        MyBase.OnInitialized(e)
        UpdateLook()
    End Sub

    Protected Overrides Sub OnChecked(e As RoutedEventArgs)
        UpdateLook()
        MyBase.OnChecked(e)
    End Sub

    Protected Overrides Sub OnUnchecked(e As RoutedEventArgs)
        UpdateLook()
        MyBase.OnUnchecked(e)
    End Sub

    Protected Overridable Sub UpdateLook()
        If IsChecked = True Then
            Background = OnSwitchBrush
        Else
            Background = OffSwitchBrush
        End If
    End Sub
End Class

' A switch that also says what each side means: OnContent while checked, OffContent (in
' UncheckedForeground) while not.
Public Class ToggleSwitch
    Inherits SwitchButton

    Public Shared ReadOnly OnContentProperty As DependencyProperty = DependencyProperty.Register("OnContent", GetType(Object), GetType(ToggleSwitch), New PropertyMetadata(Nothing, AddressOf OnTextChanged))
    Public Shared ReadOnly OffContentProperty As DependencyProperty = DependencyProperty.Register("OffContent", GetType(Object), GetType(ToggleSwitch), New PropertyMetadata(Nothing, AddressOf OnTextChanged))
    Public Shared ReadOnly UncheckedForegroundProperty As DependencyProperty = DependencyProperty.Register("UncheckedForeground", GetType(Brush), GetType(ToggleSwitch), New PropertyMetadata(Brushes.Black, AddressOf OnTextChanged))

    Private _checkedForeground As Brush

    Public Property OnContent As Object
        Get
            Return GetValue(OnContentProperty)
        End Get
        Set(value As Object)
            SetValue(OnContentProperty, value)
        End Set
    End Property

    Public Property OffContent As Object
        Get
            Return GetValue(OffContentProperty)
        End Get
        Set(value As Object)
            SetValue(OffContentProperty, value)
        End Set
    End Property

    Public Property UncheckedForeground As Brush
        Get
            Return CType(GetValue(UncheckedForegroundProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(UncheckedForegroundProperty, value)
        End Set
    End Property

    Private Shared Sub OnTextChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        CType(d, ToggleSwitch).UpdateLook()
    End Sub

    Protected Overrides Sub UpdateLook()
        MyBase.UpdateLook()
        If _checkedForeground Is Nothing Then
            _checkedForeground = Foreground
        End If
        If IsChecked = True Then
            Content = OnContent
            Foreground = _checkedForeground
        Else
            Content = OffContent
            Foreground = UncheckedForeground
        End If
    End Sub
End Class
