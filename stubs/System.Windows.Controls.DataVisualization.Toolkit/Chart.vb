' Stand-in for the WPF charting toolkit (not served here): the Chart that the parts declare and
' the DataPointSeries that a style targets, plain controls; a series holds the paths of its
' values.
Imports System.Windows.Controls

Namespace System.Windows.Controls.DataVisualization.Charting

    ''' <summary>A chart.</summary>
    Public Class Chart
        Inherits Control
    End Class

    ''' <summary>A series: which property of each item is its value and which its key.</summary>
    Public Class DataPointSeries
        Inherits Control

        Public Shared ReadOnly DependentValuePathProperty As DependencyProperty =
            DependencyProperty.Register("DependentValuePath", GetType(String), GetType(DataPointSeries))
        Public Shared ReadOnly IndependentValuePathProperty As DependencyProperty =
            DependencyProperty.Register("IndependentValuePath", GetType(String), GetType(DataPointSeries))

        Public Property DependentValuePath As String
            Get
                Return CStr(GetValue(DependentValuePathProperty))
            End Get
            Set(value As String)
                SetValue(DependentValuePathProperty, value)
            End Set
        End Property

        Public Property IndependentValuePath As String
            Get
                Return CStr(GetValue(IndependentValuePathProperty))
            End Get
            Set(value As String)
                SetValue(IndependentValuePathProperty, value)
            End Set
        End Property

    End Class

End Namespace
