-- Adds one row of deferred tax assets not recognised (Trx_AR_DefferedTaxAssetsNotRecog).
ALTER PROCEDURE Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @CurrentAmount numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of deferred tax assets not recognised; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_DefferedTaxAssetsNotRecog (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, CurrentAmount)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @HistoricalAdjustment, @CurrentAmount)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
