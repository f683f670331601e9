-- The movement of the non-business income of each account in one period, as the entry screen shows it:
-- balance brought forward (the closing balance of the period before), historical adjustment, movement
-- (closing balance less historical adjustment less balance brought forward) and closing balance.
-- The patch runs this script on its own (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_NonBussinessIncome
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @sPrevMonth nvarchar(20)
    SET @nCompanyID = CAST(@CompanyID AS int)
    -- The period before: the latest period of the company that comes before this one (the last
    -- period of the previous year for the first period of a year).
    SELECT TOP 1 @sPrevYear = FiscalYear, @sPrevMonth = FiscalMonth FROM M_Period
     WHERE CompanyID = @nCompanyID
       AND (CAST(FiscalYear AS int) < CAST(@FiscalYear AS int) OR (FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) < CAST(@FiscalMonth AS int)))
     ORDER BY CAST(FiscalYear AS int) DESC, CAST(FiscalMonth AS int) DESC

    SELECT A.AccCode, B.Description, ISNULL(P.ClosingBalance, 0) AS BalanceBF, ISNULL(A.HistoricalAdjustment, 0) AS HistoricalAdjustment,
        ISNULL(A.ClosingBalance, 0) - ISNULL(A.HistoricalAdjustment, 0) - ISNULL(P.ClosingBalance, 0) AS Movement,
        ISNULL(A.ClosingBalance, 0) AS ClosingBalance, ISNULL(A.IncomeCurrentYear, 0) AS IncomeCurrentYear, ISNULL(A.TaxAtSource, 0) AS TaxAtSource
    FROM Trx_NonBusinessIncome A
         INNER JOIN M_AccCode B ON A.AccCode = B.AccCode AND B.CompanyID = A.CompanyID
         LEFT JOIN Trx_NonBusinessIncome P ON P.CompanyID = A.CompanyID AND P.AccCode = A.AccCode
                        AND P.FiscalYear = @sPrevYear AND CAST(P.FiscalMonth AS int) = CAST(@sPrevMonth AS int)
    WHERE A.CompanyID = @nCompanyID AND A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) = CAST(@FiscalMonth AS int)
    ORDER BY B.Description
END
