-- The asset items of the company the compute-depreciation screen lists for selection, with their type of
-- financing; a code of 0 for asset type, main category or sub-category means every one of that level.
ALTER PROCEDURE Finproc_Trx_AR_ComputationDepreciation_Select
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @Fin_AR_AssetType_Code int,
    @Fin_AR_MainCategory_Code int,
    @Fin_AR_SubCategory_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT A.Fin_AR_Item_Code, A.TypeOfFinancingCode, A.Code AS AssetItemCode, A.Description AS AssetItem, D.Description AS FinanceType
    FROM M_AR_AssetItem A
         INNER JOIN M_AR_SubCategory B ON A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code
         INNER JOIN M_AR_MainCategory C ON B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code
         INNER JOIN M_SystemParameter D ON A.TypeOfFinancingCode = D.ParameterID AND D.ParameterType = 'FINANCINGTYPE'
    WHERE A.CompanyID = CAST(@sCompanyID AS int)
      AND (@Fin_AR_AssetType_Code = 0 OR C.Fin_AR_AssetType_Code = @Fin_AR_AssetType_Code)
      AND (@Fin_AR_MainCategory_Code = 0 OR B.Fin_AR_MainCategory_Code = @Fin_AR_MainCategory_Code)
      AND (@Fin_AR_SubCategory_Code = 0 OR A.Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code)
    ORDER BY A.Code
END
