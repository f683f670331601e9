-- Changes the row of industrial adjustment allowance recognised as deferred tax asset with the given code (Trx_AR_IndustrialAdjAllowance_Deduct).
ALTER PROCEDURE Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @CurrentYear numeric(22, 7),
    @AmountForfeithed numeric(22, 7),
    @Utilised numeric(22, 7),
    @Description nvarchar(100),
    @Fin_AR_IndustrialAdjAllowance_Deduct_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_IndustrialAdjAllowance_Deduct
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           HistoricalAdjustment = @HistoricalAdjustment,
           CurrentYear = @CurrentYear,
           AmountForfeithed = @AmountForfeithed,
           Utilised = @Utilised,
           Description = @Description
     WHERE Fin_AR_IndustrialAdjAllowance_Deduct_Code = @Fin_AR_IndustrialAdjAllowance_Deduct_Code
END
