ALTER PROCEDURE Finproc_M_AR_BizSourceUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @IsSystem bit = 0,
    @PioneerStatus bit = 0,
    @Fin_AR_BizSource_Code int
AS
UPDATE M_AR_BizSource SET Code = @Code, Description = @Description, IsSystem = ISNULL(@IsSystem, 0),
    PioneerStatus = ISNULL(@PioneerStatus, 0)
WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
