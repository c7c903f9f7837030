''' <summary>
''' Code-behind for App.xaml, whose StartupUri opens the login page first.
''' </summary>
Class Application

    ' Application-level events, such as Startup, Exit, and DispatcherUnhandledException
    ' can be handled in this file.

End Class
