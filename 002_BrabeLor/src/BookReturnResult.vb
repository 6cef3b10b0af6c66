''' <summary>
''' Reports a returned count and whether open orders exist.
''' </summary>
Public Class BookReturnResult
    Public Property ReturnedCount As Integer
    Public Property HasOpenOrders As Boolean
End Class
