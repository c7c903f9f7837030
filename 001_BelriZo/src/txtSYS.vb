''' <summary>
''' Texts of the manufacturing window (frmManufacture_more.xaml reads them with x:Static) and the
''' two parts of its error message.
''' </summary>
Module txtSYS
    Public Const Coaching As String = "Coaching"
    Public Const title_bemerkung_man As String = "Manufacturing notes"
    Public Const genera_mat As String = "General material"
    Public Const man_distribution As String = "Manufacturing distribution"
    Public Const Ok As String = "OK"
    Public Const Cancel As String = "Cancel"
    Public Const ErrorPrefix As String = "Error: "
    Public Const DetailsPrefix As String = " Details: "
End Module
