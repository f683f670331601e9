-- Adds one row of investment tax allowance recognised as deferred tax asset (Trx_AR_InvestmentTaxAllowance_Deduct).
ALTER PROCEDURE Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert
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
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of investment tax allowance recognised as deferred tax asset; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_InvestmentTaxAllowance_Deduct (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, CurrentYear, AmountForfeithed, Utilised, Description)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @HistoricalAdjustment, @CurrentYear, @AmountForfeithed, @Utilised, @Description)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
