-- Adds one row of pioneer losses (Trx_AR_PioneerLoss).
ALTER PROCEDURE Finproc_Trx_AR_PioneerLossInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @Forfeited numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of pioneer losses; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_PioneerLoss (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, Forfeited)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @HistoricalAdjustment, @Forfeited)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
