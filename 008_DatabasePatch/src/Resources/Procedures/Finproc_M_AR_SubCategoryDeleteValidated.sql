ALTER PROCEDURE Finproc_M_AR_SubCategoryDeleteValidated
    @Fin_AR_SubCategory_Code int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The asset items and capital allowance items of the sub category.
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_AssetItem WHERE Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_CAItem WHERE Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code
