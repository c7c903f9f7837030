Imports System.Net.Mail

Partial Public Class frmNewgame_popup
    Inherits System.Windows.Window

End Class
