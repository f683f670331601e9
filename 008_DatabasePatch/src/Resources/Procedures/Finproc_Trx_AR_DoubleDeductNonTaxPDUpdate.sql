-- Changes the row of double deduction and non-taxable income with the given code (Trx_AR_DoubleDeductNonTaxPD).
ALTER PROCEDURE Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_AccCode int,
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @Amount numeric(22, 7),
    @Fin_AR_DoubleDeductNonTaxPD_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_DoubleDeductNonTaxPD
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_AccCode = @Fin_AR_AccCode,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Fin_AR_Location_Code = @Fin_AR_Location_Code,
           Fin_AR_Department_Code = @Fin_AR_Department_Code,
           Amount = @Amount
     WHERE Fin_AR_DoubleDeductNonTaxPD_Code = @Fin_AR_DoubleDeductNonTaxPD_Code
END
