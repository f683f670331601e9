''' <summary>
''' Deferred Expenditure/Unrealized Gains: the temporary-difference screen (Trx_AR_TemporaryDifference) with its controller
''' clsTrxARExpenditureUnrealizedGain and table Trx_AR_ExpenditureUnrealizedGain.
''' </summary>
Public Class Trx_AR_ExpenditureUnrealizedGain
    Inherits Trx_AR_TemporaryDifference

    Public Sub New()
        MyBase.New(New clsTrxARExpenditureUnrealizedGain, "Trx_AR_ExpenditureUnrealizedGain", "Fin_AR_ExpenditureUnrealGain_Code", "Trx_AR_ExpenditureUnrealizedGain", "Deferred Expenditure/Unrealized Gains")
    End Sub
End Class
