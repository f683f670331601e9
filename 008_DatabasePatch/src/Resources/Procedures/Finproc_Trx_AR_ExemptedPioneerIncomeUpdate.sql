-- Changes the row of exempted pioneer income with the given code (Trx_AR_ExemptedPioneerIncome).
ALTER PROCEDURE Finproc_Trx_AR_ExemptedPioneerIncomeUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @PioneerStatusPercentage numeric(22, 7),
    @UtilisationPioneerBusinessLoss numeric(22, 7),
    @AdjIncomeNonPioneerBusiness numeric(22, 7),
    @ManualStatutoryPioneerIncome numeric(22, 7),
    @Fin_AR_ExemptedPioneerIncome_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_ExemptedPioneerIncome
       SET CompanyID = @CompanyID,
           FiscalYear = @FiscalYear,
           FiscalMonth = @FiscalMonth,
           Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code,
           PioneerStatusPercentage = @PioneerStatusPercentage,
           UtilisationPioneerBusinessLoss = @UtilisationPioneerBusinessLoss,
           AdjIncomeNonPioneerBusiness = @AdjIncomeNonPioneerBusiness,
           ManualStatutoryPioneerIncome = @ManualStatutoryPioneerIncome
     WHERE Fin_AR_ExemptedPioneerIncome_Code = @Fin_AR_ExemptedPioneerIncome_Code
END
