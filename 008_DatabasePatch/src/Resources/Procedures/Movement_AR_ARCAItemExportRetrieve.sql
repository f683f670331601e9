ALTER PROCEDURE Movement_AR_ARCAItemExportRetrieve
    @CompanyID int
AS
-- One row per asset item and CA item, with the columns of the AR_Item_Setup sheet.
SELECT T.Code AS AssetTypeCode, T.Description AS AssetType, M.Code AS MainCatCode, M.Description AS MainCat,
    S.Code AS SubCatCode, S.Description AS SubCat, I.Code AS AssetItemCode, I.Description AS AssetItem,
    C.Code AS CAItemCode, C.Description AS CAItem, B.Code AS BizSourceCode, B.Description AS BizSource,
    L.Code AS LocationCode, L.Description AS Location, D.Code AS DepartmentCode, D.Description AS Department,
    CONVERT(nvarchar(20), C.DateOfPurchase, 106) AS DatePurchase, R.Code AS CAClassCode, R.Description AS CAClass,
    CAST(ISNULL(I.DepreciationRatePercentage, 0) AS decimal(22, 7)) AS DepreciationRate,
    CAST(ISNULL(I.DepreciationRateNumerator, 0) AS decimal(22, 7)) AS Numerator,
    CAST(ISNULL(I.DepreciationRateDenominator, 0) AS decimal(22, 7)) AS Denominator,
    -- The sheet's type of financing as the import reads it back: 1 hire purchase (FINTYPE2), 2 finance lease (FINTYPE3).
    CAST(CASE I.TypeOfFinancingCode WHEN 'FINTYPE2' THEN 1 WHEN 'FINTYPE3' THEN 2 END AS decimal(22, 7)) AS TypeofFinancing,
    CAST(ISNULL(I.ThresholdAmount, 0) AS decimal(22, 7)) AS ThresholdAmount,
    CASE WHEN I.UseThreshold = 1 THEN 'Y' ELSE '' END AS UseThreshold,
    CASE WHEN I.RestrictCarryForward = 1 THEN 'Y' ELSE '' END AS RestrictCarryForward,
    I.NetBookValueRestrictionType, CAST(ISNULL(I.NetBookValueRestrictionAmt, 0) AS decimal(22, 7)) AS NetBookValueRestrictionAmt
FROM M_AR_AssetItem I
INNER JOIN M_AR_SubCategory S ON S.Fin_AR_SubCategory_Code = I.Fin_AR_SubCategory_Code
INNER JOIN M_AR_MainCategory M ON M.Fin_AR_MainCategory_Code = S.Fin_AR_MainCategory_Code
INNER JOIN M_AR_AssetsType T ON T.Fin_AR_AssetType_Code = M.Fin_AR_AssetType_Code
LEFT JOIN M_AR_CAItem C ON C.Fin_AR_Item_Code = I.Fin_AR_Item_Code
LEFT JOIN M_AR_RateOfCapitalAllowance R ON R.Fin_Class_Code = C.Fin_Class_Code
LEFT JOIN M_AR_BizSource B ON B.Fin_AR_BizSource_Code = I.Fin_AR_BizSource_Code
LEFT JOIN M_AR_Location L ON L.Fin_AR_Location_Code = I.Fin_AR_Location_Code
LEFT JOIN M_AR_Department D ON D.Fin_AR_Department_Code = I.Fin_AR_Department_Code
WHERE I.CompanyID = @CompanyID
ORDER BY T.Code, M.Code, S.Code, I.Code, C.Code
