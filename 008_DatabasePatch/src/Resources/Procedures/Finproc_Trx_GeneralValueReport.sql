-- Lists the general-value figures of a company's year (optionally one code), period by period, up to the
-- period asked for (all periods when it is empty). The patch runs this script on its own (no create step),
-- so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_GeneralValueReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_GeneralValueReport
EXEC('CREATE PROCEDURE Finproc_Trx_GeneralValueReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sCode nvarchar(20) = ''''
AS
SELECT G.FiscalYear, G.FiscalMonth, G.Code, G.Description, ISNULL(G.Amount, 0) AS Amount
FROM Trx_GeneralValue G
WHERE G.CompanyId = CAST(@sCompanyID AS int) AND G.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(G.FiscalMonth AS int) <= CAST(@sPeriod AS int))
  AND (ISNULL(@sCode, '''') = '''' OR G.Code = @sCode)
ORDER BY G.Code, CAST(G.FiscalMonth AS int)')
