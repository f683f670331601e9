ALTER PROCEDURE Finproc_M_RateOfCapitalAllowanceInsert
    @CompanyID int,
    @ClassID nvarchar(20) = NULL,
    @FiscalYear nvarchar(20),
    @Description nvarchar(100),
    @InitialAllowanceRate float,
    @AnnualAllowanceRate float,
    @ClassIDRet nvarchar(20) = NULL OUTPUT
AS
-- A class without a number takes the next one of the company's year.
IF ISNULL(@ClassID, '') = ''
    SELECT @ClassID = ISNULL(MAX(ClassID), 0) + 1 FROM M_RateOfCapitalAllowance WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear
INSERT INTO M_RateOfCapitalAllowance (CompanyID, ClassID, FiscalYear, Description, InitialAllowanceRate, AnnualAllowanceRate)
VALUES (@CompanyID, @ClassID, @FiscalYear, @Description, @InitialAllowanceRate, @AnnualAllowanceRate)
SET @ClassIDRet = @ClassID
