-- Changes one transfer of capital allowances from one business source to another (Trx_AR_TransferCA).
ALTER PROCEDURE Finproc_Trx_AR_TransferCAUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_From_BizSource_Code int,
    @Fin_AR_To_BizSource_Code int,
    @Amount numeric(22, 7),
    @Remarks nvarchar(500),
    @Fin_AR_TransferCA_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_TransferCA
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_AR_From_BizSource_Code = @Fin_AR_From_BizSource_Code,
        Fin_AR_To_BizSource_Code = @Fin_AR_To_BizSource_Code,
        Amount = @Amount,
        Remarks = @Remarks
    WHERE Fin_AR_TransferCA_Code = @Fin_AR_TransferCA_Code
END
