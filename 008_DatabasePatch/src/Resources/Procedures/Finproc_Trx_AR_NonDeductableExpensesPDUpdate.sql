-- Changes the row of non-deductible expenses (permanent difference) with the given code (Trx_AR_NonDeductableExpensesPD).
ALTER PROCEDURE Finproc_Trx_AR_NonDeductableExpensesPDUpdate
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
    @Fin_AR_NonDeductExpPD_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_NonDeductableExpensesPD
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_AccCode = @Fin_AR_AccCode,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Fin_AR_Location_Code = @Fin_AR_Location_Code,
           Fin_AR_Department_Code = @Fin_AR_Department_Code,
           Amount = @Amount,
           Fin_AR_Offset_AccCode = @Fin_AR_Offset_AccCode,
           OffSetAmt = @OffSetAmt,
           UsePercentage = @UsePercentage,
           NonDeductExpPercentageOffset = @NonDeductExpPercentageOffset,
           DeductAggregateIncome = @DeductAggregateIncome,
           PartialAllowable = @PartialAllowable
     WHERE Fin_AR_NonDeductExpPD_Code = @Fin_AR_NonDeductExpPD_Code
END
