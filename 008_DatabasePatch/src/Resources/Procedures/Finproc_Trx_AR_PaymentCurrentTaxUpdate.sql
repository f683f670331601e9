-- Changes the row of payment / recovery of current tax with the given code (Trx_AR_PaymentCurrentTax).
ALTER PROCEDURE Finproc_Trx_AR_PaymentCurrentTaxUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Remark nvarchar(500),
    @Amount numeric(22, 7),
    @Fin_AR_PaymentCurrentTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_PaymentCurrentTax
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Remark = @Remark,
           Amount = @Amount
     WHERE Fin_AR_PaymentCurrentTax_Code = @Fin_AR_PaymentCurrentTax_Code
END
