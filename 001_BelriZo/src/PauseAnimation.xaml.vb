Partial Public Class PauseAnimation

End Class
