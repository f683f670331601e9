-- Changes the row of under / over provision of current tax with the given code (Trx_AR_UnderOverProvCurrentTax).
ALTER PROCEDURE Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Remark nvarchar(500),
    @Amount numeric(22, 7),
    @Fin_AR_UnderOverProvCurrentTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_UnderOverProvCurrentTax
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Remark = @Remark,
           Amount = @Amount
     WHERE Fin_AR_UnderOverProvCurrentTax_Code = @Fin_AR_UnderOverProvCurrentTax_Code
END
