-- Adds one row of exempted pioneer income (Trx_AR_ExemptedPioneerIncome).
ALTER PROCEDURE Finproc_Trx_AR_ExemptedPioneerIncomeInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @PioneerStatusPercentage numeric(22, 7),
    @UtilisationPioneerBusinessLoss numeric(22, 7),
    @AdjIncomeNonPioneerBusiness numeric(22, 7),
    @ManualStatutoryPioneerIncome numeric(22, 7),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    -- One row of exempted pioneer income; the new row's code goes back to the caller.
    INSERT INTO Trx_AR_ExemptedPioneerIncome (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, PioneerStatusPercentage, UtilisationPioneerBusinessLoss, AdjIncomeNonPioneerBusiness, ManualStatutoryPioneerIncome)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_BizSource_Code, @PioneerStatusPercentage, @UtilisationPioneerBusinessLoss, @AdjIncomeNonPioneerBusiness, @ManualStatutoryPioneerIncome)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
