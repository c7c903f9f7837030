Imports System.Windows.Controls

Partial Public Class User_SingleReleases
    Inherits UserControl


#Region "Manufacturer Details"
#End Region

#Region "Album Data"
#End Region

End Class
