-- Lists a company's sub categories of assets (all, or those of one main category) with their main category,
-- type of financing, depreciation rate, threshold and net book value restriction. The patch runs this
-- script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_M_SubCategoryReport') IS NOT NULL
    DROP PROCEDURE Finproc_M_SubCategoryReport
EXEC('CREATE PROCEDURE Finproc_M_SubCategoryReport
    @CompanyID nvarchar(20),
    @CategoryID nvarchar(20) = ''''
AS
SELECT C.Description AS MainCategory, S.SubCategoryID, S.Description AS SubCategory, S.TypeOfFinancingCode,
    ISNULL(S.DepreciationRatePercentage, 0) AS DepreciationRatePercentage, ISNULL(S.ThresholdAmount, 0) AS ThresholdAmount,
    S.UseThreshold, S.RestrictCarryForward, S.NetBookValueRestriction, S.NetBookValueRestrictionType,
    ISNULL(S.NetBookValueRestrictionAmt, 0) AS NetBookValueRestrictionAmt
FROM M_SubCategory S LEFT JOIN M_MainCategory C ON C.CategoryID = S.CategoryID
WHERE S.CompanyID = CAST(@CompanyID AS int)
  AND (ISNULL(@CategoryID, '''') = '''' OR S.CategoryID = CAST(@CategoryID AS int))
ORDER BY C.Description, S.Description')
