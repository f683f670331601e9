ALTER PROCEDURE Finproc_M_AR_RateOfCapitalAllowanceUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @InitialAllowanceRate float,
    @AnnualAllowanceRate float,
    @Fin_Class_Code int
AS
UPDATE M_AR_RateOfCapitalAllowance SET Code = @Code, Description = @Description,
    InitialAllowanceRate = @InitialAllowanceRate, AnnualAllowanceRate = @AnnualAllowanceRate
WHERE CompanyID = @CompanyID AND Fin_Class_Code = @Fin_Class_Code
