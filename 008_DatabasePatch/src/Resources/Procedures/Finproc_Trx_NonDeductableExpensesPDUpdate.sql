-- Replaces a Non-Deductible Expenses (permanent differences) entry of an account for the company, year and
-- period; the flag DeductFromAggregate comes as text ('True'/'1' sets it), as in the Insert. The patch runs
-- this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_NonDeductableExpensesPDUpdate') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_NonDeductableExpensesPDUpdate
EXEC('CREATE PROCEDURE Finproc_Trx_NonDeductableExpensesPDUpdate
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @AccCode int,
    @Amount nvarchar(20),
    @DeductFromAggregate nvarchar(20),
    @OffsetNonBusinessIncome bit
AS
UPDATE Trx_NonDeductableExpensesPD
SET Amount = CAST(ISNULL(NULLIF(@Amount, ''''), ''0'') AS numeric(22, 7)),
    DeductFromAggregate = CASE WHEN @DeductFromAggregate IN (''True'', ''1'') THEN 1 ELSE 0 END,
    OffsetNonBusinessIncome = @OffsetNonBusinessIncome
WHERE CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear
  AND CAST(FiscalMonth AS int) = CAST(@FiscalMonth AS int) AND AccCode = @AccCode')
