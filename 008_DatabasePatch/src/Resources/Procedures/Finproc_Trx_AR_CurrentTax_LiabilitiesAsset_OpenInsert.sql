-- Adds one row of opening current tax liabilities / assets (Trx_AR_CurrentTax_LiabilitiesAsset_Open).
ALTER PROCEDURE Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @Amount numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of opening current tax liabilities / assets; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_CurrentTax_LiabilitiesAsset_Open (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Amount)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @Amount)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
