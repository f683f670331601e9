-- The movements of one sub-category in one period of the year, for one side (DataType QUALIFYING or
-- NONQUALIFYING) and one kind of balance (CodeType CSR: cost, AP: accumulated depreciation), as the
-- qualifying and non-qualifying screen keeps them (M_QualifyingAndNon_Main): historical adjustment,
-- balance brought forward, addition and disposal. Rule, as for the asset register's items: brought
-- forward = the previous year's closing rows (period 99) plus every movement of the earlier periods of
-- this year; disposals lower the balance and come back negative, so the balance carried forward is the
-- plain sum of the four.
ALTER PROCEDURE Movement_M_ComputationDepreciation_Select
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @SubCategoryID int,
    @sDataType nvarchar(20),
    @sCodeType nvarchar(20),
    @nHistoricalAdjustment numeric(22, 7) OUTPUT,
    @nBroughtForward numeric(22, 7) OUTPUT,
    @nAddition numeric(22, 7) OUTPUT,
    @nDisposal numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    DECLARE @nPeriod int
    DECLARE @sPrevYear nvarchar(20)
    DECLARE @mv TABLE (Period int, HA numeric(22, 7), AD numeric(22, 7), DP numeric(22, 7))
    SET @nCompanyID = CAST(@sCompanyID AS int)
    SET @nPeriod = CAST(@sPeriod AS int)
    -- The previous financial year is the latest year of the company before this one.
    SELECT @sPrevYear = MAX(FiscalYear) FROM M_Period WHERE CompanyID = @nCompanyID AND FiscalYear < @sYear

    INSERT INTO @mv (Period, HA, AD, DP)
    SELECT CASE WHEN FiscalYear = @sYear THEN CAST(FiscalMonth AS int) ELSE 0 END,
        ISNULL(HistoricalAdjustment, 0), ISNULL(Addition, 0), ISNULL(Disposal, 0) * -1
    FROM M_QualifyingAndNon_Main
    WHERE CompanyID = @nCompanyID AND SubCategoryID = @SubCategoryID AND DataType = @sDataType AND CodeType = @sCodeType
      AND ((FiscalYear = @sPrevYear AND CAST(FiscalMonth AS int) = 99) OR FiscalYear = @sYear)

    SELECT @nHistoricalAdjustment = ISNULL(SUM(HA), 0.0), @nAddition = ISNULL(SUM(AD), 0.0), @nDisposal = ISNULL(SUM(DP), 0.0)
    FROM @mv WHERE Period = @nPeriod
    SELECT @nBroughtForward = ISNULL(SUM(HA + AD + DP), 0.0) FROM @mv WHERE Period < @nPeriod
END
