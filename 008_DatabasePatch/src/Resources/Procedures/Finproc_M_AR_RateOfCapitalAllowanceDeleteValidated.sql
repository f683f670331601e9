ALTER PROCEDURE Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated
    @Fin_Class_Code int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The capital allowance items of the class.
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_CAItem WHERE Fin_Class_Code = @Fin_Class_Code
