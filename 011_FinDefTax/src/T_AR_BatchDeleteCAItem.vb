''' <summary>
''' Batch delete of the company's capital allowance items: the batch delete screen (T_AR_BatchDelete) with its
''' controller clsTARBatchDeleteCAItem.
''' </summary>
Public Class T_AR_BatchDeleteCAItem
    Inherits T_AR_BatchDelete

    Public Sub New()
        MyBase.New(New clsTARBatchDeleteCAItem, "T_AR_BatchDeleteCAItem", "Batch Delete Capital Allowance Item")
    End Sub
End Class
