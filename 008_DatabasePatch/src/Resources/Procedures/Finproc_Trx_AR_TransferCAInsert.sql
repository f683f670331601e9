-- Adds one transfer of capital allowances from one business source to another (Trx_AR_TransferCA); the new row's code goes back to the caller.
ALTER PROCEDURE Finproc_Trx_AR_TransferCAInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_From_BizSource_Code int,
    @Fin_AR_To_BizSource_Code int,
    @Amount numeric(22, 7),
    @Remarks nvarchar(500),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_TransferCA (CompanyID, FiscalYear, FiscalMonth, Fin_AR_From_BizSource_Code, Fin_AR_To_BizSource_Code, Amount, Remarks)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_From_BizSource_Code, @Fin_AR_To_BizSource_Code, @Amount, @Remarks)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
