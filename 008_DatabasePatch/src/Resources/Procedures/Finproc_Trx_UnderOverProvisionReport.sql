-- Lists the Provision for Taxation and Payment/Recovery of Tax entries of a company's year up to the period
-- asked for (all when it is empty), with the Under/Over Provision figure (Trx_GeneralValue code UNDEROVER) of
-- each period. The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_UnderOverProvisionReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_UnderOverProvisionReport
EXEC('CREATE PROCEDURE Finproc_Trx_UnderOverProvisionReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT U.FiscalYear, U.FiscalMonth, U.GroupType, U.Description, ISNULL(U.Amount, 0) AS Amount
FROM Trx_UnderOverProvision U
WHERE U.CompanyID = CAST(@sCompanyID AS int) AND U.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(U.FiscalMonth AS int) <= CAST(@sPeriod AS int))
UNION ALL
SELECT G.FiscalYear, G.FiscalMonth, G.Code, G.Description, ISNULL(G.Amount, 0)
FROM Trx_GeneralValue G
WHERE G.CompanyId = CAST(@sCompanyID AS int) AND G.FiscalYear = @sYear AND G.Code = ''UNDEROVER''
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(G.FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY FiscalMonth, GroupType')
