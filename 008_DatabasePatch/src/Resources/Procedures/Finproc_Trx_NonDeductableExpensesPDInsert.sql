CREATE OR ALTER PROCEDURE Finproc_Trx_NonDeductableExpensesPDInsert
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @AccCode int,
    @Amount nvarchar(20),
    @DeductFromAggregate nvarchar(20),
    @OffsetNonBusinessIncome bit
AS
INSERT INTO Trx_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, AccCode, Amount, DeductFromAggregate, OffsetNonBusinessIncome)
VALUES (CAST(@CompanyID AS int), @FiscalYear, @FiscalMonth, @AccCode, CAST(ISNULL(NULLIF(@Amount, ''), '0') AS numeric(22, 7)),
    CASE WHEN @DeductFromAggregate IN ('True', '1') THEN 1 ELSE 0 END, @OffsetNonBusinessIncome)
