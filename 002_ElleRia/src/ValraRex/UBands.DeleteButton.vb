' Adds a bDelete2 button field, with events, to UBands.
Imports System.Windows.Controls

Namespace ValraRex
Partial Public NotInheritable Class UBands
    Inherits UserControl

    Friend WithEvents bDelete2 As Button


End Class
End Namespace
