ALTER PROCEDURE Finproc_M_AR_AssetsTypeInsert
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_M_ReturnCode int = NULL OUTPUT
AS
INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (@CompanyID, @Code, @Description)
SET @Fin_AR_M_ReturnCode = SCOPE_IDENTITY()
