-- Changes the row of pioneer losses with the given code (Trx_AR_PioneerLoss).
ALTER PROCEDURE Finproc_Trx_AR_PioneerLossUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @Forfeited numeric(22, 7),
    @Fin_AR_PioneerLoss_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_PioneerLoss
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           HistoricalAdjustment = @HistoricalAdjustment,
           Forfeited = @Forfeited
     WHERE Fin_AR_PioneerLoss_Code = @Fin_AR_PioneerLoss_Code
END
