CREATE OR ALTER PROCEDURE Finproc_Trx_GroupRelief_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sToday datetime = NULL,
    @nAdjIncomeLosses nvarchar(25) = NULL OUTPUT
AS
DECLARE @CoID int
DECLARE @PL numeric(22, 7)
DECLARE @NDE numeric(22, 7)
DECLARE @DD numeric(22, 7)
DECLARE @NBI numeric(22, 7)
SET @CoID = CAST(@sCompanyID AS int)
SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_GeneralValue WHERE CompanyId = @CoID AND FiscalYear = @sYear AND Code = 'PLBEFORETAX' AND FiscalMonth <> '99'
SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_NonDeductableExpensesPD WHERE CompanyID = @CoID AND FiscalYear = @sYear
SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_DoubleDeductNonTaxPD WHERE CompanyID = @CoID AND FiscalYear = @sYear
SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_NonBusinessIncome WHERE CompanyID = @CoID AND FiscalYear = @sYear
SET @nAdjIncomeLosses = CAST(@PL + @NDE - @DD - @NBI AS nvarchar(25))
