''' <summary>
''' Batch delete of the company's asset items: the batch delete screen (T_AR_BatchDelete) with its
''' controller clsTARBatchDeleteAssetRegister.
''' </summary>
Public Class T_AR_BatchDeleteAssetRegister
    Inherits T_AR_BatchDelete

    Public Sub New()
        MyBase.New(New clsTARBatchDeleteAssetRegister, "T_AR_BatchDeleteAssetRegister", "Batch Delete Asset Register")
    End Sub
End Class
