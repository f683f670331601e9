''' <summary>
''' Deferred Income: the temporary-difference screen (Trx_AR_TemporaryDifference) with its controller
''' clsTrxARDeferredIncomeTD and table Trx_AR_DeferredIncomeTD.
''' </summary>
Public Class Trx_AR_DeferredIncomeTD
    Inherits Trx_AR_TemporaryDifference

    Public Sub New()
        MyBase.New(New clsTrxARDeferredIncomeTD, "Trx_AR_DeferredIncomeTD", "Fin_AR_DeferIncomeTD_Code", "Trx_AR_DeferredIncomeTD", "Deferred Income")
    End Sub
End Class
