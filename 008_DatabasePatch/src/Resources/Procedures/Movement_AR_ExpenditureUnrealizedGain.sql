-- The movement of the expenditures and unrealised gains of each account (with its business source, location and
-- department) in one period, as the tax-input screen shows it: balance brought forward (the closing
-- balance of the same account in the period before), historical adjustment, movement (closing balance
-- less historical adjustment less balance brought forward) and closing balance.
ALTER PROCEDURE Movement_AR_ExpenditureUnrealizedGain
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @sPrevMonth nvarchar(20)
    SET @nCompanyID = CAST(@sCompanyID AS int)
    -- The period before: the latest period of the company that comes before this one (the last
    -- period of the previous year for the first period of a year).
    SELECT TOP 1 @sPrevYear = FiscalYear, @sPrevMonth = FiscalMonth FROM M_Period
     WHERE CompanyID = @nCompanyID
       AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
     ORDER BY CAST(FiscalYear AS int) DESC, CAST(FiscalMonth AS int) DESC

    SELECT A.Fin_AR_AccCode, B.Code AS AccCode, B.Description, A.Fin_AR_BizSource_Code, A.Fin_AR_Location_Code, A.Fin_AR_Department_Code,
        ISNULL(P.ClosingBalance, 0) AS BalanceBF, ISNULL(A.HistoricalAdjustment, 0) AS HistoricalAdjustment,
        ISNULL(A.ClosingBalance, 0) - ISNULL(A.HistoricalAdjustment, 0) - ISNULL(P.ClosingBalance, 0) AS Movement,
        ISNULL(A.ClosingBalance, 0) AS ClosingBalance
    FROM Trx_AR_ExpenditureUnrealizedGain A
         INNER JOIN M_AR_AccCode B ON A.Fin_AR_AccCode = B.Fin_AR_AccCode
         LEFT JOIN Trx_AR_ExpenditureUnrealizedGain P ON P.CompanyID = A.CompanyID AND P.Fin_AR_AccCode = A.Fin_AR_AccCode
                        AND ISNULL(P.Fin_AR_BizSource_Code, 0) = ISNULL(A.Fin_AR_BizSource_Code, 0)
                        AND ISNULL(P.Fin_AR_Location_Code, 0) = ISNULL(A.Fin_AR_Location_Code, 0)
                        AND ISNULL(P.Fin_AR_Department_Code, 0) = ISNULL(A.Fin_AR_Department_Code, 0)
                        AND P.FiscalYear = @sPrevYear AND CAST(P.FiscalMonth AS int) = CAST(@sPrevMonth AS int)
    WHERE A.CompanyID = @nCompanyID AND A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = CAST(@sPeriod AS int)
    ORDER BY B.Code
END
