ALTER PROCEDURE Finproc_M_AR_RateOfCapitalAllowanceInsert
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @InitialAllowanceRate float,
    @AnnualAllowanceRate float,
    @Fin_AR_M_ReturnCode int = NULL OUTPUT
AS
INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate)
VALUES (@CompanyID, @Code, @Description, @InitialAllowanceRate, @AnnualAllowanceRate)
SET @Fin_AR_M_ReturnCode = SCOPE_IDENTITY()
