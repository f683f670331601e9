ALTER PROCEDURE Finproc_M_AR_BizSourceInsert
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @IsSystem bit = 0,
    @PioneerStatus bit = 0,
    @Fin_AR_M_ReturnCode int = NULL OUTPUT
AS
INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem, PioneerStatus)
VALUES (@CompanyID, @Code, @Description, ISNULL(@IsSystem, 0), ISNULL(@PioneerStatus, 0))
SET @Fin_AR_M_ReturnCode = SCOPE_IDENTITY()
