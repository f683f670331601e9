-- Adds one row of payment / recovery of current tax (Trx_AR_PaymentCurrentTax).
ALTER PROCEDURE Finproc_Trx_AR_PaymentCurrentTaxInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Remark nvarchar(500),
    @Amount numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of payment / recovery of current tax; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_PaymentCurrentTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Remark, Amount)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @Remark, @Amount)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
