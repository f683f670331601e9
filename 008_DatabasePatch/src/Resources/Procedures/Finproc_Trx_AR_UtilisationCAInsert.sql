-- Adds one utilisation of capital allowances of a business source in a period (Trx_AR_UtilisationCA); the new row's code goes back to the caller.
ALTER PROCEDURE Finproc_Trx_AR_UtilisationCAInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @HistoricalAdjustment numeric(22, 7),
    @NetBalancingAllowance numeric(22, 7),
    @InitialAllowance numeric(22, 7),
    @AnnualAllowance numeric(22, 7),
    @CapitalAllowanceForfeithed numeric(22, 7),
    @CapitalAllowanceUtilised numeric(22, 7),
    @IBAUtilised numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_UtilisationCA (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, NetBalancingAllowance, InitialAllowance, AnnualAllowance, CapitalAllowanceForfeithed, CapitalAllowanceUtilised, IBAUtilised)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @HistoricalAdjustment, @NetBalancingAllowance, @InitialAllowance, @AnnualAllowance, @CapitalAllowanceForfeithed, @CapitalAllowanceUtilised, @IBAUtilised)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
