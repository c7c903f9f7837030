Imports System.IO, MySql.Data.MySqlClient, System.Text.RegularExpressions
Imports System.Windows.Controls

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl

    Friend WithEvents TopListLabel02 As Label
    Friend WithEvents TopListLabel03 As Label
    Friend WithEvents TopListLabel04 As Label
    Friend WithEvents TopListLabel052 As Label
    Friend WithEvents TopListLabel063 As Label
    Friend WithEvents TopListLabel072 As Label
    Friend WithEvents TopListLabel103 As Label
    Friend WithEvents TopListLabel112 As Label
    Friend WithEvents TopListLabel122 As Label
    Friend WithEvents TopListLabel132 As Label
    Friend WithEvents TopListLabel14 As Label
    Friend WithEvents TopListLabel152 As Label
    Friend WithEvents TopListLabel163 As Label
    Friend WithEvents TopListLabel192 As Label
    Friend WithEvents TopListLabel20 As Label
    Friend WithEvents TopListLabel213 As Label
    Friend WithEvents TopListLabel222 As Label
    Friend WithEvents TopListLabel232 As Label
    Friend WithEvents TopListLabel24 As Label
    Friend WithEvents TopListLabel252 As Label
    ''' <summary>
    ''' The order of these fields has no effect on layout. Where each label or canvas appears is set
    ''' wherever these controls are added and positioned, not by their place in this list.
    ''' </summary>
    Friend WithEvents TopListCanvas01 As Canvas
    Friend WithEvents TopListLabel272 As Label
    Friend WithEvents TopListLabel29 As Label
    Friend WithEvents TopListLabel30 As Label
    Friend WithEvents TopListLabel312 As Label
    Friend WithEvents TopListLabel322 As Label
    Friend WithEvents TopListLabel332 As Label
    Friend WithEvents TopListLabel342 As Label
    Friend WithEvents TopListLabel35 As Label
    Friend WithEvents TopListLabel363 As Label
    Friend WithEvents TopListLabel37 As Label
    Friend WithEvents TopListLabel393 As Label
    Friend WithEvents TopListLabel40 As Label
    Friend WithEvents TopListLabel41 As Label
    Friend WithEvents TopListLabel422 As Label
    Friend WithEvents TopListLabel43 As Label
    Friend WithEvents TopListLabel442 As Label
    Friend WithEvents TopListLabel463 As Label
    Friend WithEvents TopListLabel472 As Label
    Friend WithEvents TopListLabel483 As Label
    Friend WithEvents TopListLabel492 As Label
    Friend WithEvents TopListLabel503 As Label
    Friend WithEvents TopListLabel512 As Label
    Friend WithEvents TopListLabel522 As Label
    Friend WithEvents TopListLabel543 As Label
    Friend WithEvents TopListLabel55 As Label
    Friend WithEvents TopListLabel58 As Label
    Friend WithEvents TopListLabel593 As Label
    Friend WithEvents TopListLabel60 As Label
    Friend WithEvents TopListLabel61 As Label
    Friend WithEvents TopListLabel623 As Label
    Friend WithEvents TopListLabel633 As Label
    Friend WithEvents TopListLabel64 As Label
    Friend WithEvents TopListLabel652 As Label
    Friend WithEvents TopListLabel663 As Label
    Friend WithEvents TopListLabel672 As Label
    Friend WithEvents TopListLabel692 As Label
    Friend WithEvents TopListLabel70 As Label
    Friend WithEvents TopListLabel712 As Label
    Friend WithEvents TopListLabel72 As Label
    Friend WithEvents TopListLabel733 As Label
    ''' <summary>
    ''' Friend makes these controls reachable from any code in the assembly, not only from this
    ''' control, so removing or retyping one can break callers outside this class.
    ''' </summary>
    Friend WithEvents TopListCanvas02 As Canvas
    Friend WithEvents TopListLabel74 As Label
    Friend WithEvents TopListLabel762 As Label
    Friend WithEvents TopListLabel782 As Label
    Friend WithEvents TopListLabel79 As Label
    Friend WithEvents TopListLabel802 As Label
    Friend WithEvents TopListLabel81 As Label
    Friend WithEvents TopListLabel83 As Label
    Friend WithEvents TopListLabel843 As Label
    Friend WithEvents TopListLabel85 As Label
    Friend WithEvents TopListLabel863 As Label
    Friend WithEvents TopListLabel873 As Label

End Class
