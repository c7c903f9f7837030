Imports System.Windows.Controls

''' <summary>
''' Interaction logic for User_SingleStart.xaml
''' </summary>
Partial Class User_SingleStart
    Inherits UserControl

End Class
