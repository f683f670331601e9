''' <summary>
''' Non-Deductible Expenses (Temporary Difference): the temporary-difference screen (Trx_AR_TemporaryDifference) with its controller
''' clsTrxARNonDeductExpensesTD and table Trx_AR_NonDeductableExpensesTD.
''' </summary>
Public Class Trx_AR_NonDeductExpensesTD
    Inherits Trx_AR_TemporaryDifference

    Public Sub New()
        MyBase.New(New clsTrxARNonDeductExpensesTD, "Trx_AR_NonDeductableExpensesTD", "Fin_AR_NonDeductExpTD_Code", "Trx_AR_NonDeductExpensesTD", "Non-Deductible Expenses (Temporary Difference)")
    End Sub
End Class
