''' <summary>
''' The states of a product that TurnProcessor.CalculatePayout2 books payouts for.
''' </summary>
Module APIS
    Public Const Product_in_stock As String = "Product_in_stock"
    Public Const Product_Cancelled As String = "Product_Cancelled"
    Public Const Product_Refund As String = "Product_Refund"
    Public Const Product_Return_Refund As String = "Product_Return_Refund"
End Module
