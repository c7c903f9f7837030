' The module of the program the payout code of TurnProcessor.DailyIncome comes from; only the prefix it
' puts before its error log entries is used here.
Module AR_Module
    Public ErrorPrefix As String = String.Empty
End Module
