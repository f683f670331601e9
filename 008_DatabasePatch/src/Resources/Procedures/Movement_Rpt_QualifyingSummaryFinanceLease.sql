-- The qualifying summary of the finance lease sub-categories (FinanceType FINTYPE3) of a period, one
-- row per sub-category, side (DataType) and kind of balance (CodeType CSR: cost, AP: accumulated
-- depreciation): balance brought forward (the previous year's closing rows, period 99, and the earlier
-- periods of this year), historical adjustment, additions, disposals and the balance carried forward.
-- The patch runs this script on its own (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_Rpt_QualifyingSummaryFinanceLease
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nPeriod int
    DECLARE @sPrevYear nvarchar(20)
    SET @nCompanyID = CAST(@sCompanyID AS int)
    SET @nPeriod = CAST(@sPeriod AS int)
    SELECT @sPrevYear = MAX(FiscalYear) FROM M_Period WHERE CompanyID = @nCompanyID AND FiscalYear < @sYear

    SELECT A.SubCategoryID, B.Description AS SubCategory, A.DataType, A.CodeType,
        SUM(CASE WHEN A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod THEN 0
                 ELSE ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.Addition, 0) - ISNULL(A.Disposal, 0) END) AS BalanceBF,
        SUM(CASE WHEN A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod THEN ISNULL(A.HistoricalAdjustment, 0) ELSE 0 END) AS HistoricalAdjustment,
        SUM(CASE WHEN A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod THEN ISNULL(A.Addition, 0) ELSE 0 END) AS Addition,
        SUM(CASE WHEN A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = @nPeriod THEN ISNULL(A.Disposal, 0) ELSE 0 END) AS Disposal,
        SUM(ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.Addition, 0) - ISNULL(A.Disposal, 0)) AS BalanceCF
    FROM M_QualifyingAndNon_Main A
         INNER JOIN M_SubCategory B ON A.SubCategoryID = B.SubCategoryID
    WHERE A.CompanyID = @nCompanyID AND A.FinanceType = 'FINTYPE3'
      AND ((A.FiscalYear = @sPrevYear AND CAST(A.FiscalMonth AS int) = 99)
           OR (A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) <= @nPeriod))
    GROUP BY A.SubCategoryID, B.Description, A.DataType, A.CodeType
    ORDER BY B.Description, A.DataType, A.CodeType
END
