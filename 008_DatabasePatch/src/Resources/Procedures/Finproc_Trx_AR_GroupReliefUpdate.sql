-- Changes the row of group relief with the given code (Trx_AR_GroupRelief).
ALTER PROCEDURE Finproc_Trx_AR_GroupReliefUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @GroupReliefType nvarchar(20),
    @Description nvarchar(100),
    @Amount numeric(22, 7),
    @Fin_AR_GroupReliefCode int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_GroupRelief
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           GroupReliefType = @GroupReliefType,
           Description = @Description,
           Amount = @Amount
     WHERE Fin_AR_GroupReliefCode = @Fin_AR_GroupReliefCode
END
