-- The Equity Components report: each item of the company's year up to the period asked for (all when it is
-- empty), optionally from/to an item description, with its HA and CF lines, the temporary difference
-- (carrying amount - tax base) and the deferred tax on it (difference x rate / 100). The patch runs this
-- script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_EquityComponents_MainReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_EquityComponents_MainReport
EXEC('CREATE PROCEDURE Finproc_Trx_EquityComponents_MainReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sFromItemDesc nvarchar(100) = '''',
    @sToItemDesc nvarchar(100) = ''''
AS
SELECT M.FiscalYear, M.FiscalMonth, M.ItemDescription, M.GroupType, ISNULL(M.PreviousYearTaxRate, 0) AS PreviousYearTaxRate,
    ISNULL(M.CurrentYearTaxRate, 0) AS CurrentYearTaxRate, ISNULL(M.LessIncomeComponent, 0) AS LessIncomeComponent,
    D.CodeType, ISNULL(D.CarryAmount, 0) AS CarryAmount, ISNULL(D.TaxBase, 0) AS TaxBase, ISNULL(D.TaxRate, 0) AS TaxRate,
    ISNULL(D.CarryAmount, 0) - ISNULL(D.TaxBase, 0) AS TempDifference,
    (ISNULL(D.CarryAmount, 0) - ISNULL(D.TaxBase, 0)) * ISNULL(D.TaxRate, 0) / 100 AS Liabilities
FROM Trx_EquityComponents_Main M
    LEFT JOIN Trx_EquityComponents_Details D ON D.ItemDescription = M.ItemDescription AND D.CompanyID = M.CompanyID
        AND D.FiscalYear = M.FiscalYear AND D.FiscalMonth = M.FiscalMonth
WHERE M.CompanyID = CAST(@sCompanyID AS int) AND M.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(M.FiscalMonth AS int) <= CAST(@sPeriod AS int))
  AND (ISNULL(@sFromItemDesc, '''') = '''' OR M.ItemDescription >= @sFromItemDesc)
  AND (ISNULL(@sToItemDesc, '''') = '''' OR M.ItemDescription <= @sToItemDesc)
ORDER BY M.ItemDescription, CAST(M.FiscalMonth AS int), D.CodeType DESC')
