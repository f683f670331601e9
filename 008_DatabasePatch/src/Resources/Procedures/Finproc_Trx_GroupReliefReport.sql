-- Lists the group relief entries of a company's year (surrendered or claimed, by GroupReliefType) with the
-- adjusted income/(losses) they were set against. The patch runs this script on its own (no create step), so
-- it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_GroupReliefReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_GroupReliefReport
EXEC('CREATE PROCEDURE Finproc_Trx_GroupReliefReport
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT G.GroupReliefCode, G.FiscalYear, G.GroupReliefType, G.Description, ISNULL(G.Amount, 0) AS Amount,
    ISNULL(G.AdjIncomeLosses, 0) AS AdjIncomeLosses
FROM Trx_GroupRelief G
WHERE G.CompanyID = CAST(@sCompanyID AS int) AND G.FiscalYear = @sYear
ORDER BY G.GroupReliefType, G.GroupReliefCode')
