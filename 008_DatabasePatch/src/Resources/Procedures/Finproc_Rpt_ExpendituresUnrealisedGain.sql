CREATE OR ALTER PROCEDURE Finproc_Rpt_ExpendituresUnrealisedGain
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sFromItemDesc nvarchar(100) = '',
    @sToItemDesc nvarchar(100) = ''
AS
SELECT A.FiscalYear, A.FiscalMonth, B.Description, ISNULL(A.HistoricalAdjustment, 0) AS HistoricalAdjustment,
    ISNULL(A.ClosingBalance, 0) AS ClosingBalance
FROM Trx_ExpendituresUnrealizedGain A INNER JOIN M_AccCode B ON A.AccCode = B.AccCode
WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '') = '' OR CAST(A.FiscalMonth AS int) <= CAST(@sPeriod AS int))
  AND (ISNULL(@sFromItemDesc, '') = '' OR B.Description >= @sFromItemDesc)
  AND (ISNULL(@sToItemDesc, '') = '' OR B.Description <= @sToItemDesc)
ORDER BY B.Description, CAST(A.FiscalMonth AS int)
