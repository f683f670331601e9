-- Adds one row of under / over provision of deferred tax (Trx_AR_UnderOverProvDeferTax).
ALTER PROCEDURE Finproc_Trx_AR_UnderOverProvDeferTaxInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Description nvarchar(500),
    @Amount numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of under / over provision of deferred tax; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_UnderOverProvDeferTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Description, Amount)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @Description, @Amount)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
