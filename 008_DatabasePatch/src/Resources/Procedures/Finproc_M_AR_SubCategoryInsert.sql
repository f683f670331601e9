ALTER PROCEDURE Finproc_M_AR_SubCategoryInsert
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_MainCategory_Code int,
    @Fin_AR_M_ReturnCode int = NULL OUTPUT
AS
INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code)
VALUES (@CompanyID, @Code, @Description, @Fin_AR_MainCategory_Code)
SET @Fin_AR_M_ReturnCode = SCOPE_IDENTITY()
