ALTER PROCEDURE Finproc_M_AR_LocationUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_Location_Code int
AS
UPDATE M_AR_Location SET Code = @Code, Description = @Description
WHERE CompanyID = @CompanyID AND Fin_AR_Location_Code = @Fin_AR_Location_Code
