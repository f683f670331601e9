-- Changes the row of opening current tax liabilities / assets with the given code (Trx_AR_CurrentTax_LiabilitiesAsset_Open).
ALTER PROCEDURE Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Amount numeric(22, 7),
    @Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_CurrentTax_LiabilitiesAsset_Open
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           Amount = @Amount
     WHERE Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code = @Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code
END
