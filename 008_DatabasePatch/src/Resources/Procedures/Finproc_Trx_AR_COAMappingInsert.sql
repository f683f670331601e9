ALTER PROCEDURE Finproc_Trx_AR_COAMappingInsert
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @AccType nvarchar(20),
    @AccCat nvarchar(20),
    @Fin_AR_AccCode int,
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int
AS
INSERT INTO Trx_AR_COAMapping (CompanyID, Code, Description, AccType, AccCat, Fin_AR_AccCode,
    Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code)
VALUES (@CompanyID, @Code, @Description, @AccType, @AccCat, @Fin_AR_AccCode,
    @Fin_AR_BizSource_Code, @Fin_AR_Location_Code, @Fin_AR_Department_Code)
