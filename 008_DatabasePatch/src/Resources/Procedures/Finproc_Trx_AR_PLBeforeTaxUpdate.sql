-- Changes the row of profit or loss before tax with the given code (Trx_AR_PLBeforeTax).
ALTER PROCEDURE Finproc_Trx_AR_PLBeforeTaxUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @Amount numeric(22, 7),
    @Fin_AR_PLBeforeTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_PLBeforeTax
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Fin_AR_Location_Code = @Fin_AR_Location_Code,
           Fin_AR_Department_Code = @Fin_AR_Department_Code,
           Amount = @Amount
     WHERE Fin_AR_PLBeforeTax_Code = @Fin_AR_PLBeforeTax_Code
END
