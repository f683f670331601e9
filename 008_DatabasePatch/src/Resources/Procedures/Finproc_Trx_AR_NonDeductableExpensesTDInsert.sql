-- Adds one row of non-deductible expenses (temporary difference) (Trx_AR_NonDeductableExpensesTD).
ALTER PROCEDURE Finproc_Trx_AR_NonDeductableExpensesTDInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_AccCode int,
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @ClosingBalance numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of non-deductible expenses (temporary difference); the new row's code goes back to the caller.
    INSERT INTO Trx_AR_NonDeductableExpensesTD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, ClosingBalance)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_AccCode, @Fin_AR_BizSource_Code, @Fin_AR_Location_Code, @Fin_AR_Department_Code, @HistoricalAdjustment, @ClosingBalance)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
