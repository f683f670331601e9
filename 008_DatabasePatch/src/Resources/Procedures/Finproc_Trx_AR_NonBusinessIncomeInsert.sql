-- Adds one row of non-business income (Trx_AR_NonBusinessIncome).
ALTER PROCEDURE Finproc_Trx_AR_NonBusinessIncomeInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_AccCode int,
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @IncomeCurrentYear numeric(22, 7),
    @ClosingBalance numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of non-business income; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_NonBusinessIncome (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, IncomeCurrentYear, ClosingBalance)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_AccCode, @Fin_AR_BizSource_Code, @Fin_AR_Location_Code, @Fin_AR_Department_Code, @HistoricalAdjustment, @IncomeCurrentYear, @ClosingBalance)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
