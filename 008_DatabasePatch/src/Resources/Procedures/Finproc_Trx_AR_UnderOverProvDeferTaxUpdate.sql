-- Changes the row of under / over provision of deferred tax with the given code (Trx_AR_UnderOverProvDeferTax).
ALTER PROCEDURE Finproc_Trx_AR_UnderOverProvDeferTaxUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Description nvarchar(500),
    @Amount numeric(22, 7),
    @Fin_AR_UnderOverProvDeferTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_UnderOverProvDeferTax
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Description = @Description,
           Amount = @Amount
     WHERE Fin_AR_UnderOverProvDeferTax_Code = @Fin_AR_UnderOverProvDeferTax_Code
END
