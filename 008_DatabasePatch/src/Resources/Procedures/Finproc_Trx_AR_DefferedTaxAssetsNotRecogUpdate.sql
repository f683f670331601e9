-- Changes the row of deferred tax assets not recognised with the given code (Trx_AR_DefferedTaxAssetsNotRecog).
ALTER PROCEDURE Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @CurrentAmount numeric(22, 7),
    @Fin_AR_DeferTax_AssetNotRecog_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_DefferedTaxAssetsNotRecog
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           HistoricalAdjustment = @HistoricalAdjustment,
           CurrentAmount = @CurrentAmount
     WHERE Fin_AR_DeferTax_AssetNotRecog_Code = @Fin_AR_DeferTax_AssetNotRecog_Code
END
