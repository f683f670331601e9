-- The error report of a company's year up to a period (all periods when it is empty): the entries whose
-- figures do not tie. Non-business income whose closing balance differs from historical adjustment + income
-- of the current year, and tax written down balances (historical adjustment + additions - disposals - initial
-- and annual allowances) that have gone below zero. The patch runs this script on its own (no create step),
-- so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Process_ErrorReport') IS NOT NULL
    DROP PROCEDURE Finproc_Process_ErrorReport
EXEC('CREATE PROCEDURE Finproc_Process_ErrorReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT X.Schedule, X.FiscalMonth, X.Description, X.Expected, X.Recorded, X.Recorded - X.Expected AS Difference
FROM (SELECT ''Non-Business Income'' AS Schedule, CAST(A.FiscalMonth AS int) AS FiscalMonth, B.Description,
          ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.IncomeCurrentYear, 0) AS Expected, ISNULL(A.ClosingBalance, 0) AS Recorded
      FROM Trx_NonBusinessIncome A LEFT JOIN M_AccCode B ON B.AccCode = A.AccCode
      WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.FiscalYear = @sYear
        AND (ISNULL(@sPeriod, '''') = '''' OR CAST(A.FiscalMonth AS int) <= CAST(@sPeriod AS int))
        AND ISNULL(A.ClosingBalance, 0) <> ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.IncomeCurrentYear, 0)
      UNION ALL
      SELECT ''Tax Written Down'', MAX(CAST(T.FiscalMonth AS int)), T.DataType, 0,
          SUM(ISNULL(T.HistoricalAdjustment, 0) + ISNULL(T.Additions, 0) - ISNULL(T.Disposal, 0)
              - ISNULL(T.InitialAllowance, 0) - ISNULL(T.AnnualAllowance, 0))
      FROM Trx_TaxWrittenDown T
      WHERE T.CompanyID = CAST(@sCompanyID AS int)
        AND (T.FiscalYear < @sYear OR (T.FiscalYear = @sYear AND (ISNULL(@sPeriod, '''') = '''' OR CAST(T.FiscalMonth AS int) <= CAST(@sPeriod AS int))))
      GROUP BY T.DataType
      HAVING SUM(ISNULL(T.HistoricalAdjustment, 0) + ISNULL(T.Additions, 0) - ISNULL(T.Disposal, 0)
                 - ISNULL(T.InitialAllowance, 0) - ISNULL(T.AnnualAllowance, 0)) < 0) X
ORDER BY X.Schedule, X.FiscalMonth')
