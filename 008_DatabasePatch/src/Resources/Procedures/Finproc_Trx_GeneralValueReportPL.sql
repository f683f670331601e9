-- The Profit/(Loss) Before Taxation report: the PLBEFORETAX figure of each period of the company's year up to
-- the period asked for (all when it is empty), with the running total of the year. The patch runs this script
-- on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_GeneralValueReportPL') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_GeneralValueReportPL
EXEC('CREATE PROCEDURE Finproc_Trx_GeneralValueReportPL
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT G.FiscalYear, G.FiscalMonth, G.Description, ISNULL(G.Amount, 0) AS Amount,
    (SELECT ISNULL(SUM(T.Amount), 0) FROM Trx_GeneralValue T
     WHERE T.CompanyId = G.CompanyId AND T.FiscalYear = G.FiscalYear AND T.Code = G.Code
       AND CAST(T.FiscalMonth AS int) <= CAST(G.FiscalMonth AS int)) AS CumulativeAmount
FROM Trx_GeneralValue G
WHERE G.CompanyId = CAST(@sCompanyID AS int) AND G.FiscalYear = @sYear AND G.Code = ''PLBEFORETAX''
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(G.FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY CAST(G.FiscalMonth AS int)')
