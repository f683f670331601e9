-- The movement of the equity components in a period, one row per item: carrying amount brought forward
-- (the carried-forward amount, CodeType CF, of the item's latest entry before the period), historical
-- adjustment (CodeType HA), movement (carried forward less historical adjustment less brought forward),
-- carried forward, and the deferred tax on it at the current year's rate (carrying amount less tax base,
-- less the income component). The patch runs this script on its own (no create step), so it replaces
-- the procedure whole.
CREATE OR ALTER PROCEDURE Movement_Trx_EquityComponent
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @mv TABLE (ItemDescription nvarchar(100), BalanceBF numeric(22, 7))
    SET @nCompanyID = CAST(@CompanyID AS int)
    INSERT INTO @mv (ItemDescription, BalanceBF)
    SELECT A.ItemDescription,
        ISNULL((SELECT SUM(ISNULL(P.CarryAmount, 0)) FROM Trx_EquityComponents_Details P
                WHERE P.CompanyID = A.CompanyID AND P.ItemDescription = A.ItemDescription AND P.CodeType = 'CF'
                  AND P.FiscalYear + '/' + RIGHT('00' + P.FiscalMonth, 2) =
                      (SELECT MAX(Q.FiscalYear + '/' + RIGHT('00' + Q.FiscalMonth, 2)) FROM Trx_EquityComponents_Main Q
                       WHERE Q.CompanyID = A.CompanyID AND Q.ItemDescription = A.ItemDescription AND CAST(Q.FiscalMonth AS int) <> 99
                         AND (CAST(Q.FiscalYear AS int) < CAST(@FiscalYear AS int) OR (Q.FiscalYear = @FiscalYear AND CAST(Q.FiscalMonth AS int) < CAST(@FiscalMonth AS int))))), 0)
    FROM Trx_EquityComponents_Main A
    WHERE A.CompanyID = @nCompanyID AND A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) = CAST(@FiscalMonth AS int)

    SELECT A.ItemDescription, A.GroupType, M.BalanceBF,
        ISNULL(HA.CarryAmount, 0) AS HistoricalAdjustment,
        ISNULL(CF.CarryAmount, 0) - ISNULL(HA.CarryAmount, 0) - M.BalanceBF AS Movement,
        ISNULL(CF.CarryAmount, 0) AS BalanceCF,
        ISNULL(CF.TaxBase, 0) AS TaxBase,
        ISNULL(A.CurrentYearTaxRate, 0) AS CurrentYearTaxRate,
        (ISNULL(CF.CarryAmount, 0) - ISNULL(CF.TaxBase, 0) - ISNULL(A.LessIncomeComponent, 0)) * ISNULL(A.CurrentYearTaxRate, 0) / 100.0 AS DeferredTax
    FROM Trx_EquityComponents_Main A
         INNER JOIN @mv M ON A.ItemDescription = M.ItemDescription
         LEFT JOIN Trx_EquityComponents_Details HA ON HA.CompanyID = A.CompanyID AND HA.ItemDescription = A.ItemDescription
              AND HA.FiscalYear = A.FiscalYear AND HA.FiscalMonth = A.FiscalMonth AND HA.CodeType = 'HA'
         LEFT JOIN Trx_EquityComponents_Details CF ON CF.CompanyID = A.CompanyID AND CF.ItemDescription = A.ItemDescription
              AND CF.FiscalYear = A.FiscalYear AND CF.FiscalMonth = A.FiscalMonth AND CF.CodeType = 'CF'
    WHERE A.CompanyID = @nCompanyID AND A.FiscalYear = @FiscalYear AND CAST(A.FiscalMonth AS int) = CAST(@FiscalMonth AS int)
    ORDER BY A.ItemDescription
END
