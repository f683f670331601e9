-- Changes the row of non-deductible expenses (temporary difference) with the given code (Trx_AR_NonDeductableExpensesTD).
ALTER PROCEDURE Finproc_Trx_AR_NonDeductableExpensesTDUpdate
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
    @Fin_AR_NonDeductExpTD_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_NonDeductableExpensesTD
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_AccCode = @Fin_AR_AccCode,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Fin_AR_Location_Code = @Fin_AR_Location_Code,
           Fin_AR_Department_Code = @Fin_AR_Department_Code,
           HistoricalAdjustment = @HistoricalAdjustment,
           ClosingBalance = @ClosingBalance
     WHERE Fin_AR_NonDeductExpTD_Code = @Fin_AR_NonDeductExpTD_Code
END
