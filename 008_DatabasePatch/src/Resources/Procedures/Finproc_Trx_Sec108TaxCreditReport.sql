-- The Section 108 account of a company's year period by period up to the period asked for (all when it is
-- empty): the tax credits from the provision for taxation and under/(over) provisions and the credits used
-- by franking dividends (Trx_GeneralValue SEC108), as Finproc_Trx_Sec108TaxCredit_Computation counts them.
-- The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_Sec108TaxCreditReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_Sec108TaxCreditReport
EXEC('CREATE PROCEDURE Finproc_Trx_Sec108TaxCreditReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT X.FiscalMonth, X.Source, X.Description, X.TaxCredit, X.Utilised
FROM (SELECT CAST(FiscalMonth AS int) AS FiscalMonth, GroupType AS Source, Description, ISNULL(Amount, 0) AS TaxCredit, 0 AS Utilised
      FROM Trx_UnderOverProvision
      WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear = @sYear AND GroupType = ''PROVISIONTAXATION''
      UNION ALL
      SELECT CAST(FiscalMonth AS int), Code, Description,
          CASE WHEN Code = ''UNDEROVER'' THEN ISNULL(Amount, 0) ELSE 0 END, CASE WHEN Code = ''SEC108'' THEN ISNULL(Amount, 0) ELSE 0 END
      FROM Trx_GeneralValue
      WHERE CompanyId = CAST(@sCompanyID AS int) AND FiscalYear = @sYear AND Code IN (''UNDEROVER'', ''SEC108'')) X
WHERE ISNULL(@sPeriod, '''') = '''' OR X.FiscalMonth <= CAST(@sPeriod AS int)
ORDER BY X.FiscalMonth, X.Source')
