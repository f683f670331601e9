-- Changes one utilisation of capital allowances of a business source in a period (Trx_AR_UtilisationCA).
ALTER PROCEDURE Finproc_Trx_AR_UtilisationCAUpdate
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
    @Fin_AR_UtilisationCA_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_UtilisationCA
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
        HistoricalAdjustment = @HistoricalAdjustment,
        NetBalancingAllowance = @NetBalancingAllowance,
        InitialAllowance = @InitialAllowance,
        AnnualAllowance = @AnnualAllowance,
        CapitalAllowanceForfeithed = @CapitalAllowanceForfeithed,
        CapitalAllowanceUtilised = @CapitalAllowanceUtilised,
        IBAUtilised = @IBAUtilised
    WHERE Fin_AR_UtilisationCA_Code = @Fin_AR_UtilisationCA_Code
END
