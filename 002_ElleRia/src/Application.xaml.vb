''' <summary>
''' Code-behind for Application.xaml, the editor's start.
''' </summary>
Class Application

End Class
