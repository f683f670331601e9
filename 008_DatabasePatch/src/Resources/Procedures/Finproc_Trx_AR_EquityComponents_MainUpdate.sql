-- Changes the header of one equity-component entry of an asset item (Trx_AR_EquityComponents_Main); the caller has removed its detail rows
-- first and adds them again after this.
ALTER PROCEDURE Finproc_Trx_AR_EquityComponents_MainUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @PreviousYearTaxRate numeric(22, 7),
    @CurrentYearTaxRate numeric(22, 7),
    @LessIncomeComponent numeric(22, 7),
    @Fin_AR_EquityComponents_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_EquityComponents_Main
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_AR_Item_Code = @Fin_AR_Item_Code,
        PreviousYearTaxRate = @PreviousYearTaxRate,
        CurrentYearTaxRate = @CurrentYearTaxRate,
        LessIncomeComponent = @LessIncomeComponent
    WHERE Fin_AR_EquityComponents_Code = @Fin_AR_EquityComponents_Code
END
