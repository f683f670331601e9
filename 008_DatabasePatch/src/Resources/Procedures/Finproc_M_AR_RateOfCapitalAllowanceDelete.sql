ALTER PROCEDURE Finproc_M_AR_RateOfCapitalAllowanceDelete
    @Fin_Class_Code int
AS
DELETE FROM M_AR_RateOfCapitalAllowance WHERE Fin_Class_Code = @Fin_Class_Code
