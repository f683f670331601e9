ALTER PROCEDURE Finproc_M_AR_SubCategoryDeleteValidated
    @Fin_AR_SubCategory_Code int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The asset items of the sub category (its capital allowance items hang on those).
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_AssetItem WHERE Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code
