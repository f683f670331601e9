-- Adds one row of non-deductible expenses (permanent difference) (Trx_AR_NonDeductableExpensesPD).
ALTER PROCEDURE Finproc_Trx_AR_NonDeductableExpensesPDInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_AccCode int,
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @Amount numeric(22, 7),
    @Fin_AR_Offset_AccCode int,
    @OffSetAmt numeric(22, 7),
    @UsePercentage bit,
    @NonDeductExpPercentageOffset numeric(22, 7),
    @DeductAggregateIncome bit,
    @PartialAllowable bit,
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of non-deductible expenses (permanent difference); the new row's code goes back to the caller.
    INSERT INTO Trx_AR_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount, Fin_AR_Offset_AccCode, OffSetAmt, UsePercentage, NonDeductExpPercentageOffset, DeductAggregateIncome, PartialAllowable)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_AccCode, @Fin_AR_BizSource_Code, @Fin_AR_Location_Code, @Fin_AR_Department_Code, @Amount, @Fin_AR_Offset_AccCode, @OffSetAmt, @UsePercentage, @NonDeductExpPercentageOffset, @DeductAggregateIncome, @PartialAllowable)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
