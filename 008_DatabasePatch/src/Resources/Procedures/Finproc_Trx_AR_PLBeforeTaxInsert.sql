-- Adds one row of profit or loss before tax (Trx_AR_PLBeforeTax).
ALTER PROCEDURE Finproc_Trx_AR_PLBeforeTaxInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Fin_AR_Location_Code int,
    @Fin_AR_Department_Code int,
    @Amount numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of profit or loss before tax; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_PLBeforeTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @Fin_AR_Location_Code, @Fin_AR_Department_Code, @Amount)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
